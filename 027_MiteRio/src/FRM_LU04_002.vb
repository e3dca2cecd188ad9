''' <summary>
''' A dialog that edits the condition values held in MDL_LU04_Main.m_Joken and lets the user choose
''' a printer. The constructor fills the printer combo, preselects the printer last saved under the
''' key ZenkaiPrinterName in the INI file, and copies m_Joken into the input controls. OK (the
''' button or F5) first validates the input, then writes the controls back to m_Joken, saves the
''' chosen printer under the same INI key, and closes with DialogResult.OK. Cancel or Escape closes
''' the dialog without touching m_Joken or the INI file. The helper functions start their result at
''' -255 and set it to 0 only on success, so callers test for &lt; 0.
''' </summary>
Public Class FRM_LU04_002

    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strInitMsg As String = ""
        Dim strPrinterName As String = ""
        Try
            Dim strWanDefaultPrinterNm As String = ""
            '全ての操作ボタンのショートカットキー設定
            CtlDef.SetShortcuts(Me, Me.GcShortcut1, Nothing, True)

            'プリンタコンボ設定
            Dim strDefaultPrinterName As String
            Dim cmbObj As Object
            Dim strHyojunPrinterNm As String = ""
            Dim strZenkaiPrinterNm As String = ""

            '全体設定にプリンタ設定が存在しない場合、INIを見る
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", strPrinterName) = 0 And strPrinterName <> "" Then
                'INIにデータあり
                strZenkaiPrinterNm = Trim(strPrinterName)
            End If
            strDefaultPrinterName = Com02.Com02_CheckWanPrinter(strZenkaiPrinterNm, strWanDefaultPrinterNm, False)
            ' strHyojunPrinterNm starts empty and is passed here, and the fallback branch below
            ' selects by whatever value it holds afterwards.
            Dim arrPrinterList() As String = FK04.FK04_GetPrinter(strHyojunPrinterNm)
            Dim Idx As Integer
            For Idx = 0 To arrPrinterList.Length - 1
                ' Each printer name is added as both the display text and the value.
                cboPrinter.AddList(arrPrinterList(Idx), arrPrinterList(Idx))
            Next

            If strDefaultPrinterName <> "" Then
                cmbObj = cboPrinter
                FK04.FK04_GetComboSelectIndex(cmbObj, strDefaultPrinterName, True, 0, 1)
            Else
                cmbObj = cboPrinter
                FK04.FK04_GetComboSelectIndex(cmbObj, strHyojunPrinterNm, True, 0, 1)
                ' Only in this fallback branch does the first printer get selected when nothing
                ' matched. The branch above can leave no selection.
                If cboPrinter.SelectedIndex = -1 And cboPrinter.Items.Count > 0 Then
                    cboPrinter.SelectedIndex = 0
                End If
            End If

            '初期設定
            If InitControl(strInitMsg) < 0 Then Exit Sub

            ' This line is reached only when InitControl succeeded; on failure strInitMsg carries
            ' its message to the Finally block.
            Me.ActiveControl = txtKensyuYmdFr

        Catch ex As Exception
            ' Frame 0 is this method, so the message names the form type and the constructor.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strInitMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        Finally
            If strInitMsg <> "" Then
                MessageBox.Show(strInitMsg, "検収一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort tells the opener that initialisation failed, even though the form object
                ' was still built.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    Private Sub FRM_LU04_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' While a custom control's dropdown is open, its keys are left to that control.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then
            Return
        End If
        If Me.Enabled = False Then
            Exit Sub
        End If
        Select Case e.KeyCode
            Case Keys.F5 'OK
                e.Handled = True
                ' The handlers ignore sender and e, so passing Nothing is enough.
                Call btnOk_Click(Nothing, Nothing)
            Case Keys.Escape
                e.Handled = True
                Call btnCancel_Click(Nothing, Nothing)
        End Select
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim strMsg As String = ""
        Try
            ' On a date-range error ErrCheck shows its own message and leaves strMsg empty, so
            ' this exits silently. Validation runs before SetJoken, so invalid input never reaches
            ' m_Joken.
            If ErrCheck(strMsg) < 0 Then Exit Sub
            If SetJoken(strMsg) < 0 Then Exit Sub

            ' This check runs after SetJoken, so m_Joken is already updated even when no printer
            ' is chosen.
            If Trim(Me.cboPrinter.Text) = "" Then
                Me.ActiveControl = Me.cboPrinter
                MessageBox.Show("プリンタを選択してください", "検収一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            '今回選択されたプリンタをINIに保存
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", Me.cboPrinter.SelectedItem.Text)

            ' OK is returned only after both the conditions and the printer have been saved.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "検収一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    '******************************************************************************
    '処理概要：条件入力チェック処理
    'パラメータ：なし
    '戻り値：　０　：　エラーなし
    '　　　　　−１　：　エラーあり
    '******************************************************************************
    Private Function ErrCheck(ByRef PO_ErrMsg As String) As Integer
        ' -255 stays the result for every early exit, both the range error and an exception.
        ErrCheck = -255
        Try
            '初期化
            PO_ErrMsg = ""

            '<備考>検索文字列に含まれる文字数制限を要求する処理は、未実装とします。
            txtSoukoCd.CdCheck()
            txtTanCd.CdCheck()
            txtSirskCd.CdCheck()
            ' The memo is trimmed in place, so SetJoken stores it without surrounding spaces.
            txtBikou.Text = Trim(txtBikou.Text)

            '検収日の逆転チェック
            If Trim(txtKensyuYmdFr.Text) <> "" And Trim(txtKensyuYmdTo.Text) <> "" Then
                ' This is a string comparison. It follows date order only when both texts share
                ' one fixed-width digit format, where digits compare from the left.
                If txtKensyuYmdFr.Text > txtKensyuYmdTo.Text Then
                    Me.ActiveControl = txtKensyuYmdTo
                    MessageBox.Show("検収日の範囲指定が不正です", "検収一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' Leaving here keeps -255 and an empty PO_ErrMsg, because the message was
                    ' already shown.
                    Exit Function
                End If
            End If

            ErrCheck = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        End Try
    End Function

    '******************************************************************************
    '処理概要：初期設定処理
    'パラメータ：なし
    '戻り値：　０　：　エラーなし
    '　　　　　−１　：　エラーあり
    '******************************************************************************
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer
        ' Any exception leaves -255, and the constructor then stops before focusing the start
        ' date.
        InitControl = -255
        Try
            '**初期値セット**
            With MDL_LU04_Main.m_Joken
                txtKensyuYmdFr.Text = .KensyuYmdFr
                txtKensyuYmdTo.Text = .KensyuYmdTo

                txtSoukoCd.Text = .SoukoCd
                ' Each code field gets CdCheck right after its text is set, as ErrCheck also does
                ' before saving.
                txtSoukoCd.CdCheck()
                txtTanCd.Text = .TanCd
                txtTanCd.CdCheck()
                txtSirskCd.Text = .SirskCd
                txtSirskCd.CdCheck()

                txtBikou.Text = .Bikou
            End With

            InitControl = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        End Try
    End Function

    '******************************************************************************
    '処理概要：条件の保存処理
    'パラメータ：なし
    '戻り値：　０　：　エラーなし
    '　　　　　−１　：　エラーあり
    '******************************************************************************
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer
        SetJoken = -255
        Try
            With MDL_LU04_Main.m_Joken
                ' The raw control text is copied as is, since ErrCheck has already validated and
                ' trimmed it.
                .KensyuYmdFr = txtKensyuYmdFr.Text
                .KensyuYmdTo = txtKensyuYmdTo.Text

                .SoukoCd = txtSoukoCd.Text
                .TanCd = txtTanCd.Text
                .SirskCd = txtSirskCd.Text

                .Bikou = txtBikou.Text
            End With

            SetJoken = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        End Try
    End Function

    '****************************************************************************************************
    '処理概要:検収日(開始、終了)の整合性チェック
    '引数:sender オブジェクト
    '****************************************************************************************************
    Private Sub txtNoukiYmdFr_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKensyuYmdFr.Validated
        ' Only txtKensyuYmdFr is wired to this handler, so this test always passes here.
        If sender Is txtKensyuYmdFr Then
            Dim ctlFr As Ctl_GcColorDate = txtKensyuYmdFr
            Dim ctlTo As Ctl_GcColorDate = txtKensyuYmdTo
            ' An end earlier than the start is replaced by the start. An empty end also sorts
            ' lower than any non-empty start, so it is filled with the start value. An empty start
            ' changes nothing.
            If Trim(ctlTo.Text) < Trim(ctlFr.Text) Then
                ctlTo.Text = ctlFr.Text
            End If
        End If
    End Sub
End Class
