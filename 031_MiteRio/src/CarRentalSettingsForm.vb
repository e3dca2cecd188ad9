' Lets the user pick the printer for each of three print outputs, choose how values whose decimals
' are all zero are printed, and add or delete entries in four selectable lists (licence type,
' purpose of use, rental/return office, other charge). The constructor fills the lists through
' InitControl and the printers through InitPrinter; an error in either is shown and the form's
' result is set to Abort. OK writes the printer choices to the INI file and the zero-decimal
' choice to m_TankaInjiDecZero, which InitControl reads the next time the form opens. The add and
' delete buttons each dispatch on the sender to a category key, then refill the matching combo.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports VBReport8.Report.Document

Public Class CarRentalSettingsForm
    Private m_Height_Joken1 As Integer
    Private m_IsDispJoken1 As Boolean = False
    ''' <summary>
    ''' Holds the three printer combos in a fixed order so that index i here lines up with
    ''' m_iniKeyPrinterNm(i) when printers are loaded and saved.
    ''' </summary>
    Private m_cboPrinter(2) As Ctl_GcColorCombo

    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strErrMsg As String = ""
        Try
            ' ショートカットキー設定         
            SetShortcuts(Me, GcShortcut1, Nothing, True)

            ' These must be assigned before InitPrinter runs, because it reads the combos only
            ' through this array.
            m_cboPrinter(0) = cboPrinter_Kasiwatasisyou
            m_cboPrinter(1) = cboPrinter_Ryosyu
            m_cboPrinter(2) = cboPrinter_Kasiwatasibo

            ' Exit Sub inside Try still runs Finally, so the message that InitControl or
            ' InitPrinter put in strErrMsg is shown there.
            If InitControl(strErrMsg) < 0 Then
                Exit Sub
            End If

            If InitPrinter(strErrMsg) < 0 Then
                Exit Sub
            End If

            Me.ActiveControl = cboUntenLicenseSyu

        Catch ex As Exception
            ' A new StackTrace's frame 0 is the current method, so the message names the method
            ' where the exception was caught.
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "自動車貸渡入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort tells the caller that the form could not be set up.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' F5 acts as OK and Escape as Cancel by calling the click handlers directly with Nothing as
    ''' sender.
    ''' </summary>
    Private Sub CarRentalSettingsForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ''ドロップダウンリストを開いているコントロールがある場合はキー操作を行わない
        If GetCustomControlIsDroppedDown(Me.ActiveControl) Then
            ' While a dropdown is open, the keys are left to the list so that Escape closes the
            ' list rather than the form.
            Exit Sub
        End If
        ' The form is disabled while an add or delete is running, so shortcut keys are ignored
        ' until Finally re-enables it.
        If Me.Enabled = False Then
            Exit Sub
        End If

        Select Case e.KeyCode
            Case Keys.F5
                ''登録ボタンクリック
                e.Handled = True
                btnOk_Click(Nothing, Nothing)
            Case Keys.Escape
                ''終了ボタンクリック
                e.Handled = True
                btnCancel_Click(Nothing, Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' Index 0 is the blank first row; any other row carries the other-charge name in its Tag, and
    ''' the label shows that name trimmed.
    ''' </summary>
    Private Sub cboKinOtherTitle_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboKinOtherTitle.SelectedIndexChanged
        If cboKinOtherTitle.SelectedIndex > 0 Then
            lblKinOtherNm.Text = CStr(cboKinOtherTitle.SelectedItem.Tag).Trim
        Else
            lblKinOtherNm.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Trims surrounding spaces when focus leaves one of these controls. The DirectCast calls work
    ''' only if Ctl_GcColorText is a GcTextBox and Ctl_GcColorCombo is a GcComboBox.
    ''' </summary>
    Private Sub txtNrmCtl_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtKinOtherNm.Validating, cboUntenLicenseSyu.Validating, cboMokuteki.Validating, cboKinOtherTitle.Validating, cboMiseNm.Validating
        Select Case True
            'テキストボックスのトリム処理
            Case TypeOf sender Is Ctl_GcColorText
                Dim clsTextBox As GcTextBox = DirectCast(sender, GcTextBox)
                clsTextBox.Text = clsTextBox.Text.Trim
            Case TypeOf sender Is Ctl_GcColorCombo
                Dim clsComboBox As GcComboBox = DirectCast(sender, GcComboBox)
                clsComboBox.Text = clsComboBox.Text.Trim
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Saves only on OK; Cancel closes without touching the INI file or m_TankaInjiDecZero.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim strErrMsg As String = ""
        Try
            '初期値設定
            Dim ii As Integer
            'プリンタ
            For ii = 0 To 2
                ' The section name swaps "002" for "001" in the form name. For example,
                ' "FRM_D17_002" becomes "FRM_D17_001". A combo with no selected item (no
                ' printers installed) is not saved.
                If m_cboPrinter(ii).SelectedItem IsNot Nothing Then Com05.Com05_IniSet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), m_iniKeyPrinterNm(ii), m_cboPrinter(ii).SelectedItem.Text)
            Next

            '単価端数処理で小数点以下全て0の場合
            Select Case True
                ' Exactly one radio button is expected to be checked; if neither Zero nor Space is
                ' checked, the choice falls back to Nasi.
                Case radTankaDecInjiZero.Checked
                    m_TankaInjiDecZero = enmInjiDecimalZero.Zero
                Case radTankaDecInjiSpace.Checked
                    m_TankaInjiDecZero = enmInjiDecimalZero.Space
                Case Else
                    m_TankaInjiDecZero = enmInjiDecimalZero.Nasi
            End Select

            ' Setting DialogResult tells the caller the settings were accepted; Close then ends
            ' the form.
            Me.DialogResult = DialogResult.OK

            Me.Close()
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' When the save fails, the message is shown and the form stays open, because
            ' DialogResult and Close come after the failing step.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "自動車貸渡入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns -255 unless every combo is filled, 0 when all three succeed. It runs once from the
    ''' constructor; a second call would append a second copy of the printer list to each combo.
    ''' </summary>
    Private Function InitPrinter(ByRef PO_ErrMsg As String) As Integer
        InitPrinter = -255

        Dim strErrMsg As String = ""
        Try

            Dim i As Integer
            For i = 0 To 2
                Dim cboPrinter As Ctl_GcColorCombo = m_cboPrinter(i)

                Dim strDefaultPrinter As String = ""
                Dim strWin10DefaultPrinter As String = ""

                ' The value read from the INI file comes back through the fourth argument, so a
                ' return of 0 with non-empty text counts as a saved printer name.
                If Com05.Com05_IniGet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), m_iniKeyPrinterNm(i), strErrMsg) = 0 And strErrMsg <> "" Then
                    strDefaultPrinter = Trim(strErrMsg)
                End If

                'Windows10 標準プリンタの確認()
                Dim strMatchIniPrinter As String = Com02.Com02_CheckWanPrinter(strDefaultPrinter, "", False)

                ' strWin10DefaultPrinter is handed to FK04_GetPrinter before it is used below as
                ' the fallback selection target.
                Dim allPrinter() As String
                allPrinter = FK04_GetPrinter(strWin10DefaultPrinter)

                Dim x As Integer
                For x = 0 To allPrinter.Length - 1
                    cboPrinter.AddList(allPrinter(x), allPrinter(x))
                Next

                ' The result of Com02_CheckWanPrinter decides the selection: if it is non-empty,
                ' that printer is selected; if not, the default printer is selected.
                If strMatchIniPrinter <> "" Then
                    '一致するプリンタがある場合、表示設定
                    FK04_GetComboSelectIndex(cboPrinter, strMatchIniPrinter, True, 0, 1)
                Else
                    '既定のプリンタを表示設定
                    FK04_GetComboSelectIndex(cboPrinter, strWin10DefaultPrinter, True, 0, 1)
                    ' When the default printer is not in the list, the first installed printer is
                    ' chosen. An empty list leaves nothing selected, and btnOk_Click then skips
                    ' saving that slot.
                    If cboPrinter.SelectedIndex = -1 And cboPrinter.Items.Count > 0 Then
                        cboPrinter.SelectedIndex = 0
                    End If
                End If
            Next

            InitPrinter = 0
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Returns -255 on failure, with PO_ErrMsg left as the failing call set it; returns 0 once all
    ''' four combos are filled and every entry box is cleared.
    ''' </summary>
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer
        InitControl = -255

        Try
            PO_ErrMsg = ""

            '初期値設定
            Select Case m_TankaInjiDecZero

                ' The saved choice from the last OK decides which radio button starts checked;
                ' Nasi and any other value both land in Case Else.
                Case enmInjiDecimalZero.Zero
                    '単価、数量、金額が少数以下が全て0の場合 → ０を印字
                    radTankaDecInjiZero.Checked = True

                Case enmInjiDecimalZero.Space
                    '単価、数量、金額が少数以下が全て0の場合 → スペース
                    radTankaDecInjiSpace.Checked = True

                Case Else
                    '単価、数量、金額が少数以下が全て0の場合 → なし
                    radTankaDecInjiNasi.Checked = True

            End Select

            '----------------------------------
            'IMEモード、入力桁数の設定
            '----------------------------------
            '「免許種別」
            With txtUntenLicenseSyu
                ' Each text box is where a new entry for the combo beside it is typed; MaxLength
                ' limits the length of the name that gets registered.
                .ImeMode = System.Windows.Forms.ImeMode.Hiragana
                .MaxLength = 10
            End With
            '「使用目的」
            With txtMokuteki
                .ImeMode = System.Windows.Forms.ImeMode.Hiragana
                .MaxLength = 6
            End With
            '「貸渡／返還事務所」
            With txtMiseNm
                .ImeMode = System.Windows.Forms.ImeMode.Hiragana
                .MaxLength = 40
            End With
            '「その他料金タイトル」
            With txtKinOtherTitle
                .ImeMode = System.Windows.Forms.ImeMode.Hiragana
                .MaxLength = 10
            End With
            '「その他料金」
            With txtKinOtherNm
                .ImeMode = System.Windows.Forms.ImeMode.Hiragana
                .MaxLength = 30
            End With

            '-------------------------------
            '「免許種別」：コンボボックスのセット
            '-------------------------------
            If UnyoSettings.SetCombo_Unyo("UntenLicenseSyu", "免許種別", True, PO_ErrMsg _
                                 , cboUntenLicenseSyu) < 0 Then
                ' The first category that fails to load stops set-up, so the later combos stay
                ' empty.
                Exit Function
            End If
            txtUntenLicenseSyu.Text = ""

            '-------------------------------
            '「使用目的」：コンボボックスのセット
            '-------------------------------
            If UnyoSettings.SetCombo_Unyo("Mokuteki", "使用目的", True, PO_ErrMsg _
                                 , cboMokuteki) < 0 Then
                Exit Function
            End If
            txtMokuteki.Text = ""

            '-------------------------------
            '「貸渡／返還事務所」：コンボボックスのセット
            '-------------------------------
            If UnyoSettings.SetCombo_Unyo("MiseNm", "貸渡/返還事務所", True, PO_ErrMsg _
                                 , cboMiseNm) < 0 Then
                Exit Function
            End If
            txtMiseNm.Text = ""

            '-------------------------------
            '「その他料金タイトル」：コンボボックスのセット
            '-------------------------------
            If UnyoSettings.SetCombo_Unyo("KinOther", "その他料金", True, PO_ErrMsg _
                                 , cboKinOtherTitle) < 0 Then
                Exit Function
            End If
            txtKinOtherTitle.Text = ""
            lblKinOtherNm.Text = ""

            '-------------------------------
            '「その他料金」
            '-------------------------------
            txtKinOtherNm.Text = ""

            InitControl = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function
    ''' <summary>
    ''' Backspace and Delete do not edit the text; they reset the combo to its blank first row.
    ''' e.Handled stops the key from reaching the control.
    ''' </summary>
    Private Sub cboUnEditableFirstBlank_KeyDown(sender As Object, e As KeyEventArgs) _
    Handles cboUntenLicenseSyu.KeyDown, cboMokuteki.KeyDown, cboMiseNm.KeyDown, cboKinOtherTitle.KeyDown
        ''ドロップダウンリストを開いているコントロールがある場合はキー操作を行わない
        If GetCustomControlIsDroppedDown(sender) Then
            Exit Sub
        End If

        Select Case e.KeyCode

            Case Keys.Delete, Keys.Back
                '編集不可で先頭行に空白を持っているコンボボックスのキー操作
                e.Handled = True

                Dim focusCombo As Ctl_GcColorCombo = CType(sender, Ctl_GcColorCombo)

                ' Disabled or read-only combos keep their current selection.
                If focusCombo.Enabled = True AndAlso focusCombo.ReadOnly = False Then

                    '先頭行に中身があれば先頭行を選択
                    If focusCombo.SelectedIndex <> 0 Then
                        focusCombo.SelectedIndex = 0
                    End If

                End If

                focusCombo = Nothing

        End Select

    End Sub
    ''' <summary>
    ''' The sender picks one of four categories. For example, btnAddMokuteki uses key "Mokuteki",
    ''' combo cboMokuteki and text box txtMokuteki. Only the other-charge category also passes a
    ''' second value, taken from txtKinOtherNm.
    ''' </summary>
    Private Sub btnAdd_Click(sender As Object, e As EventArgs) _
    Handles btnAddUntenLicenseSyu.Click, btnAddMokuteki.Click, btnAddMiseNm.Click _
    , btnAddKinOther.Click
        Dim strErrMsg As String = ""
        Dim iRet As Integer
        Dim strUnyoSyu As String = ""
        Dim strMsgTitle As String = ""
        Dim strNewNm As String = ""
        Dim strOtherNm As String = ""
        Dim cboFocus As Ctl_GcColorCombo
        ' txtFocus starts as Nothing so that Finally can tell the unknown-sender path apart and
        ' leave focus where it was.
        Dim txtFocus As Ctl_GcColorText = Nothing
        Dim intFocusIndex As Integer
        Try
            Select Case True
                Case sender Is btnAddUntenLicenseSyu
                    strUnyoSyu = "UntenLicenseSyu"
                    strMsgTitle = "免許種別"
                    cboFocus = cboUntenLicenseSyu
                    txtFocus = txtUntenLicenseSyu
                Case sender Is btnAddMokuteki
                    strUnyoSyu = "Mokuteki"
                    strMsgTitle = "使用目的"
                    cboFocus = cboMokuteki
                    txtFocus = txtMokuteki
                Case sender Is btnAddMiseNm
                    strUnyoSyu = "MiseNm"
                    strMsgTitle = "貸渡/返還事務所"
                    cboFocus = cboMiseNm
                    txtFocus = txtMiseNm
                Case sender Is btnAddKinOther
                    strUnyoSyu = "KinOther"
                    strMsgTitle = "その他料金"
                    strOtherNm = txtKinOtherNm.Text
                    cboFocus = cboKinOtherTitle
                    txtFocus = txtKinOtherTitle
                Case Else
                    Exit Sub
            End Select

            ''同運種名の中に同じコードがあるか？念のため確認
            iRet = UnyoSettings.GetUnyoNo(strUnyoSyu, strMsgTitle, Trim(txtFocus.Text), intFocusIndex, strErrMsg)

            ' A negative result is an error that GetUnyoNo reports in strErrMsg, shown in Finally.
            ' 15 means the name was not found. Any other value, such as 2, means the name is
            ' already registered and is refused.
            If iRet < 0 Then
                ''該当なし以外はエラーにする
                Exit Sub
            ElseIf iRet <> 15 Then
                ''データが見つかった場合、エラー出力して終了
                MessageBox.Show("入力した" & strMsgTitle & "は既に登録されています。", "自動車貸渡入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ''同じ名称のデータがあるか確認
            strNewNm = Trim(txtFocus.Text)
            ' The duplicate lookup runs before this empty check, so an empty name is looked up
            ' first and rejected only if it is not found.
            If strNewNm = "" Then
                MessageBox.Show("追加する" & strMsgTitle & "を入力して下さい。", "自動車貸渡入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            'Ope ログ
            FK01.FK01_WriteOpeLog("設定", "追加, " & strMsgTitle & ", " & Trim(txtFocus.Text))

            ' The form is disabled only after every check has passed. Finally re-enables it on all
            ' paths, including the early exits.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'データ追加
            iRet = UnyoSettings.SaveUserUnyo(strUnyoSyu, strMsgTitle, strNewNm, strOtherNm, strErrMsg)
            ' If the save fails, the combo and the text box keep their contents, so the user can
            ' retry.
            If iRet < 0 Then
                Exit Sub
            End If

            'コンボボックス再設定
            UnyoSettings.SetCombo_Unyo(strUnyoSyu, strMsgTitle, True, strErrMsg, cboFocus)

            '運送名称マスタクリア
            txtFocus.Text = ""

            'その他項目については再表示
            If sender Is btnAddKinOther Then
                txtKinOtherNm.Text = ""
            End If

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "自動車貸渡入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Focus goes back to the entry box so another name can be typed straight away.
            If txtFocus IsNot Nothing Then
                Me.ActiveControl = txtFocus
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The same sender dispatch as adding, but the entry is deleted by the combo's trimmed display
    ''' text, not by its index.
    ''' </summary>
    Private Sub btnDelNengo_Click(sender As Object, e As EventArgs) _
    Handles btnDelUntenLicenseSyu.Click, btnDelMokuteki.Click, btnDelMiseNm.Click _
    , btnDelKinOther.Click
        Dim strErrMsg As String = ""
        Dim strUnyoSyu As String = ""
        Dim strMsgTitle As String = ""
        Try
            Dim cboFocus As Ctl_GcColorCombo

            Select Case True
                Case sender Is btnDelUntenLicenseSyu
                    strUnyoSyu = "UntenLicenseSyu"
                    strMsgTitle = "免許種別"
                    cboFocus = cboUntenLicenseSyu
                Case sender Is btnDelMokuteki
                    strUnyoSyu = "Mokuteki"
                    strMsgTitle = "使用目的"
                    cboFocus = cboMokuteki
                Case sender Is btnDelMiseNm
                    strUnyoSyu = "MiseNm"
                    strMsgTitle = "貸渡/返還事務所"
                    cboFocus = cboMiseNm
                Case sender Is btnDelKinOther
                    strUnyoSyu = "KinOther"
                    strMsgTitle = "その他料金"
                    cboFocus = cboKinOtherTitle
                Case Else
                    Exit Sub
            End Select

            '削除対象の確認
            If cboFocus.SelectedIndex = 0 Then
                ''0件目選択時(該当データなし)削除不要
                strErrMsg = "削除項目を選択して下さい。"
                Exit Sub
            End If

            ' Any answer other than Yes cancels before the form is disabled or anything is logged.
            If MessageBox.Show("選択中の" & strMsgTitle & "を削除してもよろしいですか",
                                "自動車貸渡入力",
                                MessageBoxButtons.YesNo,
                                MessageBoxIcon.Question) <> DialogResult.Yes Then
                Exit Sub
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'Ope ログ
            FK01.FK01_WriteOpeLog("設定", "削除, " & strMsgTitle & ", " & Trim(cboFocus.Text))

            ''削除実行
            If UnyoSettings.DeleteUnyoFromDB(strUnyoSyu, strMsgTitle, Trim(cboFocus.Text), strErrMsg) < 0 Then
                ' If the delete fails, the combo is not refilled, and the error from
                ' DeleteUnyoFromDB appears in Finally.
                Exit Sub
            End If

            ''コンボボックス再設定
            UnyoSettings.SetCombo_Unyo(strUnyoSyu, strMsgTitle, True, strErrMsg, cboFocus)

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Runs even after the early exits above, so the form is never left disabled or showing
            ' the wait cursor.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "自動車貸渡入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
End Class
