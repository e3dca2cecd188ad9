' Handles the entry and key events for this screen's header, memo, tax-total and grid-editor
' controls. Code fields (validity term, site, description) are resolved through FK02 search calls,
' and a zero return means the matching record can then be read from the FK02 record fields. Each
' Validating handler acts only while the control's Modified flag is set and clears it afterwards,
' so leaving an unchanged field does not query again. Handlers that set fields to Modified on
' purpose rely on this to force a later lookup. Edits that change saved data call
' ChangeKosinBtnStateToCanUse. Failures are turned into a message box in Finally instead of being
' rethrown.
Option Explicit On
Option Strict On

Imports System.ComponentModel

Imports GrapeCity.Win.Editors

Partial Public Class FRM_D01_001
    Inherits MiteRio.FRM_COM01_001

#Region "イベント"

    ''' <summary>
    ''' Resolves a typed validity-term code to its code and name. An unknown code blanks both boxes,
    ''' and an empty code leaves the name box as it is.
    ''' </summary>
    Private Sub txtYukoKigenCd_Validating(sender As Object, e As CancelEventArgs) Handles txtYukoKigenCd.Validating
        If txtYukoKigenCd.Modified Then
            If txtYukoKigenCd.Text <> "" Then
                ' The fields of FK02.gusrFK02_MitTekiyo are read only after a zero return; any
                ' other code takes the Else branch.
                If FK02.FK02_Search_MitTekiyo(txtYukoKigenCd.Text, False) = 0 Then
                    With FK02.gusrFK02_MitTekiyo
                        txtYukoKigenCd.Text = .BNR_CD
                        txtYukoKigenNm.Text = .BNR_NM
                    End With
                Else
                    txtYukoKigenCd.Text = ""
                    txtYukoKigenNm.Text = ""
                End If
            End If
            ' Cleared whether or not a lookup ran, so the next Validating without an edit does
            ' nothing.
            txtYukoKigenCd.Modified = False
        End If
    End Sub

    '現場【キー処理】
    Private Sub txtGenbaCd_DoubleClick(sender As Object, e As EventArgs) Handles txtGenbaCd.DoubleClick
        ' Double-click opens site registration only when the permission check for
        ' m_nKyokaKbn_GenbaMst passes.
        If FK01.FK01_Kengen_CanUse(m_nKyokaKbn_GenbaMst) = False Then
            Exit Sub    '権限なし
        End If

        ' Passes the customer code alone, or the customer and site codes separated by one space
        ' when both are filled. For example, "A01" and "000123" give "A01 000123".
        Dim sParam As String = ""

        '得意先・現場を設定
        If txtTokskCd.Text.Trim() <> "" AndAlso txtGenbaCd.Text.Trim() <> "" Then
            sParam = txtTokskCd.Text.Trim() & " " & txtGenbaCd.Text.Trim()
        Else
            sParam = txtTokskCd.Text.Trim()
        End If

        KickMstExe_NoWait("現場登録", C_GENBAMST_PGID, C_GENBAMST_EXENAME, sParam)
    End Sub
    ''' <summary>
    ''' F3 opens site registration, F4/Space runs a site search, and Enter validates and then moves
    ''' focus.
    ''' </summary>
    Private Sub txtGenbaCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtGenbaCd.KeyDown
        Select Case e.KeyCode
            Case Keys.F3
                ' Without permission the key is left unhandled, because e.Handled is set only
                ' after this check.
                If FK01.FK01_Kengen_CanUse(m_nKyokaKbn_GenbaMst) = False Then
                    Exit Select    '権限なし
                End If

                e.Handled = True
                Dim sParam As String = ""

                '得意先・現場を設定
                If txtTokskCd.Text.Trim() <> "" AndAlso txtGenbaCd.Text.Trim() <> "" Then
                    sParam = txtTokskCd.Text.Trim() & " " & txtGenbaCd.Text.Trim()
                Else
                    sParam = txtTokskCd.Text.Trim()
                End If

                KickMstExe_NoWait("現場登録", C_GENBAMST_PGID, C_GENBAMST_EXENAME, sParam)
            Case Keys.F4, Keys.Space
                ' A read-only site field ignores the search keys and leaves them unhandled.
                If txtGenbaCd.ReadOnly Then
                    Exit Select
                End If

                e.Handled = True

                ' This search call passes True, while Validating passes False. A nonzero return
                ' means nothing was chosen, so the form stays unchanged.
                If FK02.FK02_Search_Genba(txtTokskCd.Text, txtGenbaCd.Text, True, FK02.FK02Siyokbn.SiyoOn) <> 0 Then
                    Exit Select
                End If

                m_GenbaRec = FK02.gusrFK02_Genba

                '読み取り･設定
                If txtGenbaCd.Text = m_GenbaRec.GENBA_CD Then
                    Exit Select
                End If

                With m_GenbaRec
                    txtGenbaCd.Text = .GENBA_CD
                    ' Marked as modified so the next Validating looks the code up again and copies
                    ' the record back in.
                    txtGenbaCd.Modified = True
                    txtGenbaNm1.Text = .GENBA_NM1
                    txtGenbaNm2.Text = .GENBA_NM2
                    txtPostNo.Text = .POST_NO
                    txtAdr1.Text = .ADR1
                    txtAdr2.Text = .ADR2
                    txtTelNo.Text = .TELNO
                    ' An empty contact in the record keeps whatever is already in txtGotantou.
                    If .GOTANTOU <> "" Then
                        txtGotantou.Text = .GOTANTOU
                    End If
                End With
                Call ChangeKosinBtnStateToCanUse()
            Case Keys.Enter
                If txtGenbaCd.ReadOnly = False Then
                    ' Runs validation directly so Enter commits the site code before focus moves.
                    ' Passing Nothing works because Validating never reads e.
                    Call txtGenbaCd_Validating(sender, Nothing)
                End If

                If e.Handled = False Then
                    Call Com09.SetFocusToNextControl(Me, CType(sender, Control), e.Shift = False, CType(sender, Control).TabStop, True)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Zero-pads the site code, reloads the site record when the code changed, and offers to clear
    ''' the related fields when the code was erased.
    ''' </summary>
    Private Sub txtGenbaCd_Validating(sender As Object, e As CancelEventArgs) Handles txtGenbaCd.Validating
        Dim wMsg As String = ""
        Dim intRtn As Integer

        Try
            If txtGenbaCd.ReadOnly Then
                Exit Sub
            End If

            '必要な時に0ｻﾌﾟﾚｽ
            If txtGenbaCd.Text <> "" Then
                ' Pads to six digits with leading zeros, so "123" becomes "000123". This runs even
                ' when the text is unmodified.
                txtGenbaCd.Text = txtGenbaCd.Text.PadLeft(6, CType("0", Char))
            End If

            If txtGenbaCd.Modified Then
                ' Reset first, so a failed lookup leaves m_GenbaRec empty rather than holding the
                ' previous site.
                m_GenbaRec.Initialize()

                If txtGenbaCd.Text <> "" Then
                    intRtn = FK02.FK02_Search_Genba(txtTokskCd.Text, txtGenbaCd.Text, False, FK02.FK02Siyokbn.SiyoOn)
                    ' Return codes 0 and 15 both load the record. Any other code leaves the name
                    ' and address boxes showing their old values.
                    If intRtn = 0 Or intRtn = 15 Then
                        m_GenbaRec = FK02.gusrFK02_Genba

                        With m_GenbaRec
                            txtGenbaCd.Text = .GENBA_CD
                            txtGenbaCd.Modified = False
                            txtGenbaNm1.Text = .GENBA_NM1
                            txtGenbaNm2.Text = .GENBA_NM2
                            txtPostNo.Text = .POST_NO
                            txtAdr1.Text = .ADR1
                            txtAdr2.Text = .ADR2
                            txtTelNo.Text = .TELNO
                            If .GOTANTOU <> "" Then
                                txtGotantou.Text = .GOTANTOU
                            End If
                        End With
                    End If
                Else
                    ' Clearing the code asks before wiping the other site fields. On Yes the
                    ' contact falls back to the customer's contact from m_Toksk; on No everything
                    ' else stays.
                    If MessageBox.Show("コード以外の現場情報も表示クリアしますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        txtGenbaNm1.Text = ""
                        txtGenbaNm2.Text = ""
                        txtPostNo.Text = ""
                        txtAdr1.Text = ""
                        txtAdr2.Text = ""
                        txtTelNo.Text = ""
                        txtGotantou.Text = m_Toksk.GOTANTOU
                    End If
                End If

                ' Runs whether or not a lookup succeeded, so any edit to the site code enables the
                ' update button.
                Call ChangeKosinBtnStateToCanUse()
                txtGenbaCd.Modified = False

            End If

        Catch ex As Exception
            ' Frame 0 is this method, so the message names the exception, this class and this
            ' handler. It is shown in Finally.
            With New StackTrace().GetFrame(0)
                wMsg = ex.Message & vbNewLine & vbNewLine & .GetMethod.ReflectedType.ToString & vbNewLine & .GetMethod.Name
            End With

        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' When the start date is edited and not blank, it is copied into the delivery date. Both dates
    ''' are then passed with the document date to ResetKjnDate, and the grid editor is refreshed.
    ''' </summary>
    Private Sub txtStartYmd_Validated(sender As Object, e As EventArgs) Handles txtStartYmd.Validated
        '入力値が更新された時だけ（入力チェック不要）

        If txtStartYmd.Modified Then
            '納品日を入力するのは業務的にほぼない
            If txtStartYmd.Text.Trim() <> "" Then
                With txtHaitYmd
                    .Text = txtStartYmd.Text
                    ' The copied delivery date is marked unmodified, so its own Validated handler
                    ' does not run ResetKjnDate a second time.
                    .Modified = False
                End With
            End If

            ' Runs even when the start date was cleared, so the reference date is recalculated
            ' from the remaining values.
            ResetKjnDate(txtDenYmd.Text, txtStartYmd.Text, txtHaitYmd.Text, True, True, True)

            'EditorCellを更新
            EditorUpdateFromCell()

            txtStartYmd.Modified = False
        End If
    End Sub

    ''' <summary>
    ''' Editing the delivery date alone gives the same recalculation and editor refresh as the start
    ''' date, without copying anything back.
    ''' </summary>
    Private Sub txtHaitYmd_Validated(sender As Object, e As EventArgs) Handles txtHaitYmd.Validated
        '入力値が更新された時だけ（入力チェック不要）

        If txtHaitYmd.Modified Then

            ResetKjnDate(txtDenYmd.Text, txtStartYmd.Text, txtHaitYmd.Text, True, True, True)

            'EditorCellを更新
            EditorUpdateFromCell()

            txtHaitYmd.Modified = False
        End If
    End Sub

    ''' <summary>
    ''' F4/Space picks a description from the search, and Enter only moves focus. Both mark the key
    ''' as handled.
    ''' </summary>
    Private Sub txtTekiCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTekiCd.KeyDown

        Select Case e.KeyCode
            Case Keys.F4, Keys.Space
                If txtTekiCd.ReadOnly Then
                    Exit Select
                End If

                e.Handled = True

                If FK02.FK02_Search_Tekiyou(txtTekiCd.Text, True) <> 0 Then
                    Exit Select
                End If

                ' Enables the update button only when the picked code differs from the one shown.
                If txtTekiCd.Text <> FK02.gusrFK02_Tekiyou.TEKI_CD Then
                    Call ChangeKosinBtnStateToCanUse()
                End If

                With FK02.gusrFK02_Tekiyou
                    txtTekiCd.Text = .TEKI_CD
                    ' Marked unmodified because the name is already filled, so the following
                    ' Validating does not look it up again.
                    txtTekiCd.Modified = False
                    txtTekiNm.Text = .TEKI_NM
                End With

            Case Keys.Enter
                e.Handled = True

                Call Com09.SetFocusToNextControl(Me, CType(sender, Control), e.Shift = False, CType(sender, Control).TabStop, True)

        End Select
    End Sub

    ''' <summary>
    ''' Same lookup-or-blank rule as the validity term: an unknown description code clears both the
    ''' code and the name.
    ''' </summary>
    Private Sub txtTekiCd_Validating(sender As Object, e As CancelEventArgs) Handles txtTekiCd.Validating

        If txtTekiCd.Modified Then
            If txtTekiCd.Text <> "" Then
                If FK02.FK02_Search_Tekiyou(txtTekiCd.Text, False) = 0 Then
                    With FK02.gusrFK02_Tekiyou
                        txtTekiCd.Text = .TEKI_CD
                        txtTekiNm.Text = .TEKI_NM
                    End With
                Else
                    txtTekiCd.Text = ""
                    txtTekiNm.Text = ""
                End If
            End If
            txtTekiCd.Modified = False
        End If
    End Sub

    ''' <summary>
    ''' Opens the memo editor, exchanging the text through g_sMemo, and applies the result only when
    ''' the dialog returns OK and the text differs.
    ''' </summary>
    Private Sub btnMemo_Click(sender As Object, e As EventArgs) Handles btnMemo.Click
        Dim wMsg As String = ""
        Dim frmC01 As FRM_D01_002 = Nothing

        Try
            'メモ画面起動
            g_sMemo = m_Target.MEMO

            frmC01 = New FRM_D01_002
            frmC01.ShowDialog(Me)

            If frmC01.DialogResult = DialogResult.OK Then
                If g_sMemo <> m_Target.MEMO Then
                    m_Target.MEMO = g_sMemo

                    ' A memo of only spaces counts as empty for the button's label and colour.
                    If m_Target.MEMO.Trim() = "" Then
                        btnMemo.Text = "メモ 無"
                        btnMemo.BackColor = CtlDef.btnColorMemoOff
                    Else
                        btnMemo.Text = "メモ 有"
                        btnMemo.BackColor = CtlDef.btnColorMemoOn
                    End If

                    ' Line breaks become spaces so the label shows one line. For example, "a" CR
                    ' LF "b" becomes "a  b" with two spaces.
                    lblMemo.Text = m_Target.MEMO.Trim().Replace(vbCr, " ").Replace(vbLf, " ")
                    Call ChangeKosinBtnStateToCanUse()
                End If
            End If

            frmC01.Dispose()
            ' Set to Nothing after disposing so Finally does not dispose it again. Finally
            ' disposes it only when an exception skipped this point.
            frmC01 = Nothing

            Call Com09.SetFocusToNextControl(Me, btnMemo, True, btnMemo.TabStop, True)

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                wMsg = ex.Message & vbNewLine & vbNewLine & .GetMethod.ReflectedType.ToString & vbNewLine & .GetMethod.Name
            End With

        Finally
            If Not frmC01 Is Nothing Then
                Try
                    frmC01.Dispose()
                    frmC01 = Nothing
                Catch ex As Exception
                End Try
            End If

            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' F4/Space opens the per-rate tax dialog and replaces the external-tax total with the sum of
    ''' its results.
    ''' </summary>
    Private Sub txtZeiSum_KeyDown(sender As Object, e As KeyEventArgs) Handles txtZeiSum.KeyDown
        Dim wMsg As String = ""

        Try
            Select Case e.KeyCode
                Case Keys.F4, Keys.Space

                    ' When the side button is hidden, the search keys pass through unhandled.
                    If txtZeiSum.SideButtons(0).Visible = ButtonVisibility.NotShown Then
                        Exit Select
                    End If

                    e.Handled = True

                    Dim frm As New FRM_D01_010(m_Target.TAX_PROC_FL)
                    If frm.ShowDialog(Me) = DialogResult.OK Then
                        '外税計 設定
                        txtZeiSum.Value = 0 '合計を求める為0クリア
                        ' Sums IKKATUZEI over every entry in g_TotalByZeirit. For example, entries
                        ' of 100 and 250 give 350, and an empty list leaves 0.
                        For i As Integer = 0 To g_TotalByZeirit.Count - 1
                            txtZeiSum.Value = txtZeiSum.Value + g_TotalByZeirit(i).IKKATUZEI
                        Next
                        txtZeiSum.Modified = True
                        ' Marks the value as modified and validates it directly. This is why
                        ' Validating checks e for Nothing before cancelling.
                        txtZeiSum_Validating(Nothing, Nothing)

                        Call ChangeKosinBtnStateToCanUse()
                    End If

                Case Keys.Enter
                    e.Handled = True
                    Call Com09.SetFocusToNextControl(Me, CType(sender, Control), e.Shift = False, CType(sender, Control).TabStop, True)
            End Select

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                wMsg = ex.Message & vbNewLine & vbNewLine & .GetMethod.ReflectedType.ToString & vbNewLine & .GetMethod.Name
            End With

        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub txtZeiSum_Validating(sender As Object, e As CancelEventArgs) Handles txtZeiSum.Validating
        Dim wMsg As String = ""

        Try
            If txtZeiSum.Modified Then
                '外税計の場合についてはKeyDownで設定済み
                txtZeiSum.Modified = False
            End If

        Catch ex As OverflowException
            '外税計が大きすぎます。
            wMsg = "入力した外税計が大きすぎます。"
            ' On overflow the total is reset to 0 and leaving the field is cancelled when a real
            ' event is present. Exit Sub still runs Finally, so the message is shown.
            txtZeiSum.Value = 0
            If e IsNot Nothing Then
                e.Cancel = True
            End If
            Exit Sub

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                wMsg = ex.Message & vbNewLine & vbNewLine & .GetMethod.ReflectedType.ToString & vbNewLine & .GetMethod.Name
            End With

        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '単価欄の開始時処理
    Private Sub txtEditor_DropDownOpen(sender As Object, e As DropDownOpeningEventArgs) Handles txtEditorStr_Cd.DropDownOpening, txtEditorStr_Nm.DropDownOpening, txtEditorNum.DropDownOpening

        '普通はこのイベントは発生しないはず
        e.Cancel = True

        ' Cancels the drop-down and replays it as an F4 key press on the control that raised it,
        ' chosen by matching the control's name.
        Dim kye As New KeyEventArgs(Keys.F4)

        Select Case CType(sender, Control).Name
            Case txtEditorStr_Cd.Name
                Call txtEditorStr_Cd_KeyDown(sender, kye)

            Case txtEditorStr_Nm.Name
                Call txtEditorStr_Nm_KeyDown(sender, kye)

            Case txtEditorNum.Name
                Call txtEditorNum_KeyDown(sender, kye)
        End Select
    End Sub

    '単価欄の設定関連
    Private Sub txtEditor_GotFocus(sender As Object, e As EventArgs) Handles txtEditorStr_Cd.GotFocus, txtEditorStr_Nm.GotFocus, txtEditorNum.GotFocus _
                                                                            , cboEditor_HaitKbn.GotFocus, cboEditor_HenkKbn.GotFocus _
                                                                            , txtEditorYmd.GotFocus, cboEditor_Tani.GotFocus _
                                                                            , cboEditor_Hinsyu.GotFocus, cboEditor_Denku.GotFocus, cboEditor_Kazei.GotFocus _
                                                                            , cboEditor_KanriNo.GotFocus, cboEditor_IdleKbn.GotFocus

        'メモ最新化
        Call ShowSetumei("", m_curRow, m_curCol)

        ' For a date editor that holds a value, selects the two characters starting at index 4.
        If TypeOf sender Is Ctl_GcColorDate Then
            Dim ymdDate As Ctl_GcColorDate = CType(sender, Ctl_GcColorDate)
            If Not IsNothing(ymdDate.Value) Then
                ymdDate.SelectionStart = 4
                ymdDate.SelectionLength = 2
            End If
        End If
    End Sub

    '単価欄のEnterキー時処理
    Private Sub txtEditor_KeyDown(sender As Object, e As KeyEventArgs) Handles cboEditor_HaitKbn.KeyDown, cboEditor_HenkKbn.KeyDown, cboEditor_Tani.KeyDown, cboEditor_Hinsyu.KeyDown, cboEditor_Denku.KeyDown, cboEditor_Kazei.KeyDown, cboEditor_KanriNo.KeyDown, cboEditor_IdleKbn.KeyDown, txtEditorYmd.KeyDown
        ' Passes the key to FncItiranKeyDown only when the control's list is closed and no earlier
        ' handler took the key. Keys pressed while a list is open stay with that list.
        If CtlDef.GetCustomControlIsDroppedDown(sender) = False AndAlso e.Handled = False Then
            FncItiranKeyDown(sender, e)
        End If
    End Sub

    Private Sub txtEditorStr_Cd_DoubleClick(sender As Object, e As EventArgs) Handles txtEditorStr_Cd.DoubleClick
        ' Tag is read as an index. A Tag of Nothing converts to 0, and only index 4 opens product
        ' registration.
        Dim Index As Integer = CInt(txtEditorStr_Cd.Tag)
        Select Case Index
            Case 4
                If FK01.FK01_Kengen_CanUse(m_nKyokaKbn_HinMst) = False Then
                    Exit Sub    '権限なし
                End If
                ' Sends the trimmed code as the parameter, after the permission check for
                ' m_nKyokaKbn_HinMst has passed.
                Call KickMstExe_NoWait("商品登録", C_HINMST_PGID, C_HINMST_EXENAME, txtEditorStr_Cd.Text.Trim())
        End Select
    End Sub

#End Region

End Class
