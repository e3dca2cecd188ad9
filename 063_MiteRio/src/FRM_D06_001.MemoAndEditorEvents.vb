' Handles user actions on this form that outside this partial class's grid code: the choice of
' where the closing date starts, memo editing, the tax-total entry, the header panel toggle, and
' the cell editors laid over the detail grid. Most handlers change the record held in m_Target and
' then call ChangeKosinBtnStateToCanUse, so any accepted edit enables the update button. Child
' dialogs and search routines exchange data through shared globals (g_sMemo, g_TotalByZeirit, the
' gusrFK02_ values): each is loaded before the call and read back after a success result. Most
' handlers build an error message in Catch and show it in Finally, which also runs after Exit Sub.
Imports System.Reflection
Imports FarPoint.Win.Spread

Partial Public Class FRM_D06_001
    Inherits MiteRio.FRM_COM01_001

#Region " "
    ''' <summary>
    ''' Executable launched by KickMstExe_NoWait when the code editor holds the product column (Tag
    ''' 3) and is double-clicked or gets F3, only if the user has permission.
    ''' </summary>
    Private Const C_HINMST_EXENAME As String = "FkHb_M52.exe" '商品マスタのプログラム名(.exe)
#End Region

#Region " 内部使用変数 "

    'セルカーソル位置(現在)

    '商品マスタの許可区分

#End Region

#Region " 締日状態 "

    ''' <summary>
    ''' Shared Click handler for both radio buttons. The mode comes from the sender's name:
    ''' SimeSitei means a specified date, and any other sender means sales-based. Specified mode
    ''' unlocks txtSimeYmd and pre-fills it when it is empty. Sales-based mode locks it and clears
    ''' it. m_Target and the update button change only when the mode really differs from the stored
    ''' one.
    ''' </summary>
    Private Sub radSimeYmdFirst_Click(sender As Object, e As EventArgs) _
        Handles radSimeYmdFirst_UriKijun.Click, radSimeYmdFirst_SimeSitei.Click
        Dim objErr As System.Diagnostics.StackFrame
        Dim strErrmsg As String = ""
        Dim strMsg As String = ""
        Dim L_SimeYmdFl As genmSimeYmdFl

        Try
            ' Comparing by Name works because both radios are routed here. Only the SimeSitei
            ' radio selects the specified mode.
            If CType(sender, Control).Name = radSimeYmdFirst_SimeSitei.Name Then
                L_SimeYmdFl = genmSimeYmdFl.Sitei
            Else
                L_SimeYmdFl = genmSimeYmdFl.Uri
            End If
            If L_SimeYmdFl = genmSimeYmdFl.Sitei Then
                txtSimeYmd.ReadOnly = False
                ' An existing date is kept. Only a blank field gets a computed default.
                If Trim(txtSimeYmd.Text) = "" Then
                    With g_SimeYmdChkArgs
                        '現在の締め年月日(=初期表示時の締め年月日)
                        If FK01_CalcSimeYmd(txtStartYmd.Text, CType(cboSimeType.SelectedItem.Tag, genmSimeType), .SIME_YMD, .KET_MD, strMsg) = 0 Then
                            With txtSimeYmd
                                .Text = strMsg
                                ' Modified is reset so the computed default is not treated as a
                                ' user edit.
                                .Modified = False
                            End With
                        End If
                    End With
                End If
            Else
                ' In sales-based mode no date is entered, so the field is locked and emptied.
                txtSimeYmd.ReadOnly = True
                txtSimeYmd.Text = ""
            End If

            '締年月日開始状態の変更有無をチェック
            If m_Target.SIME_YMD_FL <> L_SimeYmdFl Then
                m_Target.SIME_YMD_FL = L_SimeYmdFl
                ChangeKosinBtnStateToCanUse() '更新ボタン状態 利用可に変更
            End If

            Exit Sub
        Catch ex As Exception
            ' Frame 0 is this handler, so the message names this class and method after the
            ' exception text.
            objErr = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrmsg = ex.Message + vbCrLf + vbCrLf +
                        objErr.GetMethod().ReflectedType.ToString() + vbCrLf +
                        objErr.GetMethod().Name
        Finally
            ' Reapplied on every exit, including errors, so the radios stay out of the tab order
            ' whenever the skip flag is set.
            If m_IsSkip_SimeYmdState Then
                radSimeYmdFirst_UriKijun.TabStop = False
                radSimeYmdFirst_SimeSitei.TabStop = False
            End If
            ' The form is re-enabled on every path, whether or not an error occurred.
            Me.Enabled = True
            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sets the radios and the lock on txtSimeYmd from a stored mode without touching m_Target or
    ''' the update button. Any value other than Uri is shown as a specified date.
    ''' </summary>
    Private Sub SetRadSimeYmdFl(PI_SimeYmdFl As genmSimeYmdFl)
        Select Case PI_SimeYmdFl
            Case genmSimeYmdFl.Uri
                radSimeYmdFirst_UriKijun.Checked = True
                txtSimeYmd.ReadOnly = True
            Case Else
                radSimeYmdFirst_SimeSitei.Checked = True
                '読み取り専用はRadSetimeYmdFlの変更に従う
                txtSimeYmd.ReadOnly = False
        End Select

        If m_IsSkip_SimeYmdState Then
            radSimeYmdFirst_UriKijun.TabStop = False
            radSimeYmdFirst_SimeSitei.TabStop = False
        End If
    End Sub
#End Region

#Region " メモ処理 "

    ''' <summary>
    ''' Opens the memo dialog with the current memo placed in g_sMemo. After OK, only a changed memo
    ''' is stored. A memo that is empty after trimming turns the button to its "none" caption and
    ''' colour, and any other memo turns it to "present". The label shows a one-line preview in
    ''' which each CR and each LF becomes a space, so "A" CRLF "B" is shown as "A  B".
    ''' </summary>
    Private Sub btnMemo_Click(sender As Object, e As EventArgs) Handles btnMemo.Click
        Dim objErr As System.Diagnostics.StackFrame
        Dim strErrmsg As String = ""
        Dim ChildForm As FRM_D06_002 = Nothing

        Try
            'メモ処理
            g_sMemo = m_Target.MEMO

            ChildForm = New FRM_D06_002

            ChildForm.ShowDialog(Me)

            ' Cancel or close leaves the memo, the button and the label untouched.
            If ChildForm.DialogResult = DialogResult.OK Then    '<OK処理>
                ' An unchanged memo does not enable the update button.
                If g_sMemo <> m_Target.MEMO Then
                    '新しいメモの内容をセット
                    m_Target.MEMO = g_sMemo

                    '「メモ」ボタン表示変更
                    If m_Target.MEMO.Trim = "" Then
                        btnMemo.Text = "メモ 無"
                        btnMemo.BackColor = CtlDef.btnColorMemoOff
                    Else
                        btnMemo.Text = "メモ 有"
                        btnMemo.BackColor = CtlDef.btnColorMemoOn
                    End If

                    'メモ内容の表示
                    lblMemo.Text = m_Target.MEMO.Trim.Replace(vbCr, " ").Replace(vbLf, " ")

                    '更新ボタン状態 利用可に変更
                    ChangeKosinBtnStateToCanUse()
                End If
            End If

            ' Disposed here on the normal path. Setting it to Nothing stops Finally from disposing
            ' it a second time, while Finally still covers an exception thrown before this point.
            ChildForm.Dispose()
            ChildForm = Nothing

            'ボタンキー制御
            SetFocusToNextControl(Me, btnMemo, True, btnMemo.TabStop, True)

            Exit Sub
        Catch ex As Exception
            objErr = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrmsg = ex.Message + vbCrLf + vbCrLf +
                        objErr.GetMethod().ReflectedType.ToString() + vbCrLf +
                        objErr.GetMethod().Name
        Finally
            ' Cleanup failures are swallowed so they cannot hide the original error message.
            If Not ChildForm Is Nothing Then
                Try
                    ChildForm.Dispose()
                    ChildForm = Nothing
                Catch ex As Exception

                End Try
            End If
            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Any toggle, in either direction, counts as an edit.
    ''' </summary>
    Private Sub chkDenchoUpload_CheckedChanged(sender As Object, e As EventArgs) Handles chkDenchoUpload.CheckedChanged
        '更新ボタン状態 利用可に変更
        ChangeKosinBtnStateToCanUse()
    End Sub

    ''' <summary>
    ''' The background follows the enabled state, so a disabled checkbox uses the shared locked
    ''' colour.
    ''' </summary>
    Private Sub chkDenchoUpload_EnabledChanged(sender As Object, e As EventArgs) _
        Handles chkDenchoUpload.EnabledChanged

        With chkDenchoUpload
            If .Enabled Then
                .BackColor = Color.Transparent
            Else
                .BackColor = CtlDef.lockedBackColor
            End If
        End With
    End Sub

    ''' <summary>
    ''' Enter moves focus like Tab, and Shift+Enter moves backward. Space or F4 opens the per-rate
    ''' tax breakdown dialog, but only while the side button is visible. After OK, the field is
    ''' rebuilt as the sum of IKKATUZEI over g_TotalByZeirit: for example, entries of 800 and 1000
    ''' give 1800.
    ''' </summary>
    Private Sub txtZeiSum_KeyDown(sender As Object, e As KeyEventArgs) Handles txtZeiSum.KeyDown
        Dim objErr As System.Diagnostics.StackFrame
        Dim strErrmsg As String = ""
        Try
            Select Case e.KeyCode
                Case Keys.Return        'ENTER
                    '↓イベント内でMessageBoxを表示する時にはかならず追加する事↓---------------------
                    e.Handled = True
                    '↑イベント内でMessageBoxを表示する時にはかならず追加する事↑---------------------

                    '見かけ上ENTERキーをTABキーに置き換える為に、
                    'フォーカス移動処理をスルーしENTERキー動作をキャンセル
                    SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)

                Case Keys.Space, Keys.F4
                    ' With the side button hidden, Space and F4 fall through unhandled and do
                    ' nothing here.
                    If txtZeiSum.SideButtons.Item(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown Then
                        Exit Sub
                    End If

                    '↓イベント内でMessageBoxを表示する時にはかならず追加する事↓---------------------
                    e.Handled = True
                    '↑イベント内でMessageBoxを表示する時にはかならず追加する事↑---------------------

                    '外税金額明細
                    Dim ChildForm As New FRM_D06_010(m_Target.TAX_PROC_FL)
                    ' The result is captured from ShowDialog so the form can be disposed before
                    ' the result is checked.
                    Dim rtnDialog As DialogResult
                    Dim i As Integer

                    '外税金額明細 画面表示
                    rtnDialog = ChildForm.ShowDialog(Me)
                    ChildForm.Dispose()

                    ' Cancelling leaves the current total and the update button as they were.
                    If rtnDialog <> Windows.Forms.DialogResult.OK Then
                        Exit Sub
                    End If

                    '外税計 取得
                    txtZeiSum.Value = 0
                    ' The value is reset to 0 first, so an empty g_TotalByZeirit gives a total of
                    ' 0.
                    For i = 0 To g_TotalByZeirit.Count - 1
                        txtZeiSum.Value += g_TotalByZeirit(i).IKKATUZEI
                    Next i
                    ' Marked as modified so the direct Validating call below processes the new
                    ' total.
                    txtZeiSum.Modified = True

                    ' Called with Nothing arguments. Validating checks that e is not Nothing
                    ' before setting Cancel.
                    txtZeiSum_Validating(Nothing, Nothing)

                    '更新ボタン状態 利用可に変更
                    ChangeKosinBtnStateToCanUse()
            End Select
            Exit Sub

        Catch ex As Exception
            objErr = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrmsg = ex.Message + vbCrLf + vbCrLf +
                        objErr.GetMethod().ReflectedType.ToString() + vbCrLf +
                        objErr.GetMethod().Name
        Finally
            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Handles a changed tax total by reading the record's tax-processing flag and clearing
    ''' Modified, so a later Validating without a new edit does nothing. A value too large for the
    ''' numeric conversion resets the field to 0, shows a message and cancels validation when real
    ''' event arguments exist, keeping focus in the field.
    ''' </summary>
    Private Sub txtZeiSum_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) _
        Handles txtZeiSum.Validating
        Dim objErr As System.Diagnostics.StackFrame
        Dim strErrmsg As String = ""
        Try
            If txtZeiSum.Modified Then
                Dim L_TaxProcFl As genmTaxProcFl = m_Target.TAX_PROC_FL
                txtZeiSum.Modified = False
            End If
        Catch ex As OverflowException
            ' Only OverflowException gets this specific message. Other exceptions get the generic
            ' one with the method name.
            strErrmsg = "入力した外税計が大きすぎます。"
            '入れた値が大きすぎた時値を 0 に変更
            txtZeiSum.Value = 0
            If Not e Is Nothing Then e.Cancel = True
        Catch ex As Exception
            objErr = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrmsg = ex.Message + vbCrLf + vbCrLf +
                        objErr.GetMethod().ReflectedType.ToString() + vbCrLf +
                        objErr.GetMethod().Name
        Finally
            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Shares its cancel logic with the F6 key path, so the button and the key behave the same.
    ''' </summary>
    Private Sub btnSyukkaTorikesi_Click(sender As Object, e As EventArgs) Handles btnSyukkaTorikesi.Click
        SubSyukkaTorikesi() 'F6の出庫取消サブの共通
    End Sub

    ''' <summary>
    ''' Toggles the header group. Showing it in the Add_2, Delete_2 or Edit_2 modes also calls
    ''' ShrinkHeaderPanel. Showing it in any mode re-runs the grid's Enter handling. Hiding it does
    ''' nothing more.
    ''' </summary>
    Private Sub btnMeisaiKakudai_Click(sender As Object, e As EventArgs) Handles btnMeisaiKakudai.Click
        Dim objErr As System.Diagnostics.StackFrame
        Dim strErrmsg As String = ""

        Try
            grpHd.Visible = Not grpHd.Visible

            If grpHd.Visible Then
                If m_Mode = MyMode.Add_2 _
               OrElse m_Mode = MyMode.Delete_2 _
               OrElse m_Mode = MyMode.Edit_2 _
               Then
                    ' strErrmsg is passed in here, and whatever text it holds when Finally runs is
                    ' shown as a warning.
                    ShrinkHeaderPanel(strErrmsg)
                End If

                ' Called directly with Nothing arguments to redo the grid-entry processing after
                ' the layout changes.
                spd1_Enter(Nothing, Nothing)

            End If

            Exit Sub

        Catch ex As Exception
            objErr = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrmsg = ex.Message + vbCrLf + vbCrLf +
                        objErr.GetMethod().ReflectedType.ToString() + vbCrLf +
                        objErr.GetMethod().Name
        Finally
            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The built-in drop-down is always cancelled. Opening it with the mouse is turned into a
    ''' simulated F4 on the matching editor, so it runs the same search path as the key.
    ''' </summary>
    Private Sub txtEditor_DropDownOpen(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles txtEditorStr_Cd.DropDownOpening, txtEditorNum.DropDownOpening, txtEditorStr_Nm.DropDownOpening
        e.Cancel = True

        Select Case CType(sender, Control).Name
            Case txtEditorStr_Cd.Name
                txtEditorStr_Cd_KeyDown(sender, New KeyEventArgs(Keys.F4))
            Case txtEditorStr_Nm.Name
                txtEditorStr_Nm_KeyDown(sender, New KeyEventArgs(Keys.F4))
            Case txtEditorNum.Name
                txtEditorNum_KeyDown(sender, New KeyEventArgs(Keys.F4))
        End Select
    End Sub

    ''' <summary>
    ''' Clears the description area for the current cell when any grid editor gets focus. For the
    ''' date editor, the two characters starting at index 4 are selected so typing replaces that
    ''' part first.
    ''' </summary>
    Private Sub txtEditor_GotFocus(sender As Object, e As EventArgs) _
        Handles txtEditorStr_Cd.GotFocus, txtEditorYmd.GotFocus, cboEditor_Tani.GotFocus, cboEditor_Hinsyu.GotFocus,
                cboEditor_Denku.GotFocus, txtEditorNum.GotFocus, txtEditorStr_Nm.GotFocus,
                cboEditor_HenkKbn.GotFocus, cboEditor_HaitKbn.GotFocus, cboEditor_Kazei.GotFocus,
                cboEditor_KanriNo.GotFocus, cboEditor_IdleKbn.GotFocus

        ShowSetumei("", m_curRow, m_curCol)

        If TypeOf (sender) Is Ctl_GcColorDate Then
            With CType(sender, Ctl_GcColorDate)
                'NULLが入ること有り
                If Not IsNothing(.Value) Then
                    .SelectionStart = 4
                    .SelectionLength = 2
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Keys for these editors go to the grid's common navigation, except while a drop-down list is
    ''' open or when an earlier handler has already set Handled. In those cases the list or that
    ''' handler keeps the key.
    ''' </summary>
    Private Sub txtEditor_KeyDown(sender As Object, e As KeyEventArgs) _
        Handles txtEditorYmd.KeyDown,
                    cboEditor_Tani.KeyDown,
                    cboEditor_Hinsyu.KeyDown,
                    cboEditor_Denku.KeyDown,
                    cboEditor_HenkKbn.KeyDown,
                    cboEditor_HaitKbn.KeyDown,
                    cboEditor_Kazei.KeyDown,
                    cboEditor_KanriNo.KeyDown,
                    cboEditor_IdleKbn.KeyDown

        If CtlDef.GetCustomControlIsDroppedDown(sender) Then
            Exit Sub
        End If
        If e.Handled Then
            Exit Sub
        End If
        FncItiranKeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' Only the product column (Tag 3) reacts. Without permission the double-click is ignored.
    ''' </summary>
    Private Sub txtEditorStr_Cd_DoubleClick(sender As Object, e As EventArgs) Handles txtEditorStr_Cd.DoubleClick

        Select Case CType(txtEditorStr_Cd.Tag, Integer)
            Case 3  '品名
                If Not FK01_Kengen_CanUse(m_nKyokaKbn_HinMst) Then
                    Exit Sub
                End If
                KickMstExe_NoWait("商品登録", C_HINMST_PGID, C_HINMST_EXENAME, txtEditorStr_Cd.Text.Trim)
        End Select
    End Sub

    ''' <summary>
    ''' Key handling for the code editor, whose Tag tells which grid field it edits: 3 for the
    ''' product column, 24 for SIRSK. Lookups write the chosen code back into the editor and set
    ''' Modified before CellUpdateFromEditor, so the value is applied as a change. Modified is then
    ''' cleared so a later Enter does not look the code up again. Keys left unhandled go to grid
    ''' navigation.
    ''' </summary>
    Private Sub txtEditorStr_Cd_KeyDown(sender As Object, e As KeyEventArgs) _
        Handles txtEditorStr_Cd.KeyDown

        Dim objErr As System.Diagnostics.StackFrame
        Dim strErrmsg As String = ""
        ' Captured before any search rewrites the editor, so the search dialog opens at the code
        ' the user had.
        Dim L_sHinCd As String

        L_sHinCd = txtEditorStr_Cd.Text

        Try
            ' Each record spans DanSuu grid rows, and top_row is the first row of the current
            ' record. For example, with DanSuu 2 and m_curRow 5, top_row is 5 - 1 = 4.
            Dim top_row As Integer = m_curRow - m_curRow Mod m_SpdInfo.DanSuu

            Select Case e.KeyCode
                Case Keys.F3
                    Select Case CType(txtEditorStr_Cd.Tag, Integer)     'Tag値判別
                        Case 3  '品名
                            If Not FK01_Kengen_CanUse(m_nKyokaKbn_HinMst) Then Exit Select
                            e.Handled = True
                            KickMstExe_NoWait("商品登録", C_HINMST_PGID, C_HINMST_EXENAME, txtEditorStr_Cd.Text.Trim)
                    End Select

                Case Keys.F4, Keys.Space
                    Select Case CType(txtEditorStr_Cd.Tag, Integer)     'Tag値判別
                        Case 3  '品名
                            ' Read-only editors ignore F4 and Space, and the key then falls
                            ' through to grid navigation.
                            If txtEditorStr_Cd.ReadOnly Then Exit Select
                            e.Handled = True

                            With gusrFK02_SearchCondHin
                                .Initialize()
                                ' The initial search filter depends on a system setting: the staff
                                ' member's business code, the customer code on the form, or no
                                ' filter for any other value.
                                If gunyKNSK_INIT_URI_HIN = genmKnskInitUriHin.TanJigyou Then
                                    .JigyouCd = m_Tanto.JIGYOU_CD
                                ElseIf gunyKNSK_INIT_URI_HIN = genmKnskInitUriHin.Toksk Then
                                    .TokskCd = txtTokskCd.Text
                                End If
                                .SyokeihiCheckOn = 1
                                .SyokeihiLockOn = 3
                                .Hyoji_SiteiSirsk = True        '指定仕切品の有効独自対応
                            End With

                            '自動表示用に今の値を変数に入れる
                            gusrFK02_HinCdTop = L_sHinCd

                            '商品選択
                            If FK02_SearchMulti_Hin(gusrFK02_SearchCondHin, FK02Siyokbn.SiyoOn) = 0 Then

                                '選択したデータ行数追加
                                With spd1
                                    ' Layout is suspended while rows are filled and inserted.
                                    ' Finally calls ResumeLayout again so an exception cannot
                                    ' leave it suspended.
                                    .SuspendLayout()
                                    '　商品選択が複数の場合
                                    '　　・すべての行が追加されると戻してしまう為逆順で追加
                                    For i As Integer = gusrFK02Multi_Hin.Count - 1 To 0 Step -1

                                        '商品情報複数対応の為
                                        m_MeisaiInput_Hin = gusrFK02Multi_Hin.Item(i)

                                        '「商品」
                                        txtEditorStr_Cd.Text = m_MeisaiInput_Hin.HIN_CD
                                        txtEditorStr_Cd.Modified = True

                                        'ここは直接自分のコードで流す、CellChanged
                                        CellUpdateFromEditor(Nothing)

                                        ' A non-empty KANRI_NO is written into the KIKAKU cell of
                                        ' the current record, using the field's row offset (Dan)
                                        ' and column (Retu).
                                        If m_MeisaiInput_Hin.KANRI_NO <> "" Then
                                            With m_SpdInfo.Fld(fldId.KIKAKU)
                                                SpdComm.SetCellValue_String(spd1_Main, top_row + .Dan, .Retu, m_MeisaiInput_Hin.KANRI_NO, True)
                                            End With
                                        End If

                                        ' Between selections a new block is inserted at top_row.
                                        ' Index 0 is processed last, so no empty block is added
                                        ' after the final selection.
                                        If i <> 0 Then
                                            '追加行挿入
                                            SpdAddNewRow(top_row)
                                        End If
                                    Next i

                                    .ResumeLayout()

                                    'SPR 再表示
                                    SpdReNumber()

                                    '「商品」
                                    txtEditorStr_Cd.Modified = False

                                End With
                            End If

                        ' The SIRSK search returns a single result, so no rows are inserted.
                        Case 24  '仕切先
                            If txtEditorStr_Cd.ReadOnly Then Exit Select
                            e.Handled = True

                            '仕切先選択
                            If FK02_Search_Sirsk(txtEditorStr_Cd.Text, True, FK02Siyokbn.SiyoOn, m_sKnskInitJigyouCd) = 0 Then

                                '仕切先情報適正有り
                                m_MeisaiInput_Sirsk = gusrFK02_Sirsk
                                txtEditorStr_Cd.Text = m_MeisaiInput_Sirsk.SIRSK_CD
                                txtEditorStr_Cd.Modified = True

                                'ここは直接自分のコードで流す、CellChanged
                                CellUpdateFromEditor(Nothing)

                                txtEditorStr_Cd.Modified = False

                            End If

                    End Select

                ' Enter on a modified product code first tries an exact lookup. A hit normalizes
                ' the code and applies it. A miss clears both the editor and m_MeisaiInput_Hin.
                Case Keys.Enter     'ENTER
                    If txtEditorStr_Cd.ReadOnly Then Exit Select
                    Select Case CType(txtEditorStr_Cd.Tag, Integer)     'Tag値判別
                        Case 3  '品名

                            If txtEditorStr_Cd.Modified Then
                                If txtEditorStr_Cd.Text <> "" Then
                                    If FK02_Search_Hin(txtEditorStr_Cd.Text, False, Nothing, FK02Siyokbn.SiyoOn) = 0 Then
                                        m_MeisaiInput_Hin = gusrFK02_Hin
                                        txtEditorStr_Cd.Text = gusrFK02_Hin.HIN_CD
                                        txtEditorStr_Cd.Modified = True

                                        'ここは直接自分のコードで流す、CellChanged
                                        CellUpdateFromEditor(Nothing)

                                        txtEditorStr_Cd.Modified = False
                                    Else
                                        txtEditorStr_Cd.Text = ""
                                        m_MeisaiInput_Hin.Initialize()
                                    End If
                                End If
                            End If

                            ' A blank code, whether blank from the start or cleared by a failed
                            ' lookup, opens the multi-select search instead of moving on. Handled
                            ' is set so Enter does not also navigate.
                            If txtEditorStr_Cd.Text = "" Then
                                e.Handled = True
                                With gusrFK02_SearchCondHin
                                    .Initialize()
                                    If gunyKNSK_INIT_URI_HIN = genmKnskInitUriHin.TanJigyou Then
                                        .JigyouCd = m_Tanto.JIGYOU_CD
                                    ElseIf gunyKNSK_INIT_URI_HIN = genmKnskInitUriHin.Toksk Then
                                        .TokskCd = txtTokskCd.Text
                                    End If
                                    .SyokeihiCheckOn = 1
                                    .SyokeihiLockOn = 3
                                    .Hyoji_SiteiSirsk = True        '指定仕切品の有効独自対応
                                End With

                                '自動表示用に今の値を変数に入れる
                                gusrFK02_HinCdTop = L_sHinCd

                                '商品選択
                                If FK02_SearchMulti_Hin(gusrFK02_SearchCondHin, FK02Siyokbn.SiyoOn) = 0 Then

                                    '選択したデータ行数追加
                                    With spd1
                                        .SuspendLayout()
                                        '　商品選択が複数の場合
                                        '　　・すべての行が追加されると戻してしまう為逆順で追加
                                        For i As Integer = gusrFK02Multi_Hin.Count - 1 To 0 Step -1

                                            '商品情報複数対応の為
                                            m_MeisaiInput_Hin = gusrFK02Multi_Hin.Item(i)

                                            '「商品」
                                            txtEditorStr_Cd.Text = m_MeisaiInput_Hin.HIN_CD
                                            txtEditorStr_Cd.Modified = True

                                            'ここは直接自分のコードで流す、CellChanged
                                            CellUpdateFromEditor(Nothing)

                                            If m_MeisaiInput_Hin.KANRI_NO <> "" Then
                                                With m_SpdInfo.Fld(fldId.KIKAKU)
                                                    SpdComm.SetCellValue_String(spd1_Main, top_row + .Dan, .Retu, m_MeisaiInput_Hin.KANRI_NO, True)
                                                End With
                                            End If

                                            If i <> 0 Then
                                                '追加行挿入
                                                SpdAddNewRow(top_row)
                                            End If
                                        Next i

                                        .ResumeLayout()

                                        'SPR 再表示
                                        SpdReNumber()

                                        '「商品」
                                        txtEditorStr_Cd.Modified = False

                                    End With
                                End If
                            End If
                    End Select

                ' Ctrl+F, with no Alt or Shift, copies SIRSK_CD and SIRSK_RM from the record
                ' directly above. This needs top_row >= DanSuu: with DanSuu 2 and top_row 4, it
                ' reads rows 2 + Dan. On the first record it does nothing.
                Case Keys.F   'CTRL+F  （コピー）
                    If e.Control AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If top_row >= m_SpdInfo.DanSuu Then
                            Select Case CType(txtEditorStr_Cd.Tag, Integer)     'Tag値判別
                                Case 24  '仕切先
                                    e.Handled = True
                                    m_MeisaiInput_Sirsk.Initialize()
                                    With m_SpdInfo.Fld(fldId.SIRSK_CD)
                                        m_MeisaiInput_Sirsk.SIRSK_CD = SpdComm.GetCellValue_String(spd1_Main, top_row - m_SpdInfo.DanSuu + .Dan, .Retu)
                                    End With
                                    With m_SpdInfo.Fld(fldId.SIRSK_RM)
                                        m_MeisaiInput_Sirsk.SIRSK_RM = SpdComm.GetCellValue_String(spd1_Main, top_row - m_SpdInfo.DanSuu + .Dan, .Retu)
                                    End With

                                    txtEditorStr_Cd.Text = m_MeisaiInput_Sirsk.SIRSK_CD
                                    txtEditorStr_Cd.Modified = True
                                    'ここは直接自分のコードで流す、CellChanged
                                    CellUpdateFromEditor(Nothing)
                                    txtEditorStr_Cd.Modified = False
                            End Select
                        End If
                    End If
            End Select

            ' Keys that no case above handled, including a non-blank Enter, go on to grid
            ' navigation.
            If Not e.Handled Then FncItiranKeyDown(sender, e)

            Exit Sub
        Catch ex As Exception
            objErr = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrmsg = ex.Message + vbCrLf + vbCrLf +
                        objErr.GetMethod().ReflectedType.ToString() + vbCrLf +
                        objErr.GetMethod().Name
        Finally
            Try
                'SPR 再表示
                With spd1
                    .ResumeLayout()
                End With
            Catch ex As Exception

            End Try
            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A full-width space is swallowed and replayed as a Space key-down, so it opens the same
    ''' search as a half-width space.
    ''' </summary>
    Private Sub txtEditorStr_Cd_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtEditorStr_Cd.KeyPress

        Select Case CStr(e.KeyChar)
            Case "　"
                '↓イベント内でMessageBoxを表示する時にはかならず追加する事↓---------------------
                e.Handled = True
                '↑イベント内でMessageBoxを表示する時にはかならず追加する事↑---------------------
                '全角スペースを半角スペースに置き換え
                txtEditorStr_Cd_KeyDown(sender, New KeyEventArgs(Keys.Space))
        End Select
    End Sub

End Class
