''' <summary>
''' Dialog that edits the report conditions held in MDL_DL15_001.m_Joken, along with the printer
''' choice. The constructor copies m_Joken into the controls through InitControl, fills the printer
''' combo from the ini file and printer list through InitPrinter, then collapses grpJoken1. OK (or
''' F5) runs SetJoken to copy the controls back into m_Joken, writes the printer name to the ini
''' file, calls WriteUnyo_Kyoyu and closes with DialogResult OK. Helper functions return 0 on
''' success or -255 after an exception, passing the message out through PO_ErrMsg for the caller's
''' Finally block to show. DispJoken1 and the two fields keep the collapsible grpJoken1 and the
''' controls below it in step.
''' </summary>
Public Class FRM_DL15_002

    ''' <summary>
    ''' Full height of grpJoken1 as laid out, taken in the constructor before the first collapse;
    ''' DispJoken1 derives its shift distance from it, so it must be set before DispJoken1 first
    ''' runs.
    ''' </summary>
    Private m_Height_Joken1 As Integer           '共有欄の高さ　保持
    ''' <summary>
    ''' Whether grpJoken1 is currently expanded; starting False makes the constructor collapse it,
    ''' and btnKyouyu toggles from this value.
    ''' </summary>
    Private m_IsDispJoken1 As Boolean = False   '印刷設定欄の表示フラグ

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Public Sub New()
        InitializeComponent()

        ' Stays empty on success; a failing helper or the Catch fills it, and Finally shows it.
        Dim sErrMsg As String = ""

        Try

            'ショートカットキーの設定
            SetShortcuts(Me, GcShortcut1, Nothing, True)

            '初期設定処理
            If InitControl(sErrMsg) < 0 Then
                ' Exit Sub still runs the Finally block, so the message from InitControl is shown
                ' and the result is set to Abort; the printer setup and layout steps are skipped.
                Exit Sub
            End If

            'プリンタリストの表示処理
            If InitPrinter(sErrMsg) < 0 Then
                Exit Sub
            End If

            '共有設定欄の高さを取得
            m_Height_Joken1 = grpJoken1.Height

            '印刷設定を非表示
            DispJoken1(m_IsDispJoken1)

            Me.ActiveControl = txtBukaCd

        Catch ex As Exception

            Dim st As New StackTrace()
            ' Frame 0 of a new StackTrace is the current method, so the message ends with this
            ' class and method name.
            Dim sf As StackFrame = st.GetFrame(0)

            sErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name

        Finally

            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, "検収報告書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort lets the caller tell a failed setup apart from OK or Cancel.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If

        End Try

    End Sub

    ''' <summary>
    ''' KeyDown
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Private Sub FRM_DL15_002_KeyDown(ByVal sender As Object,
                                        ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Keys are ignored while the helper reports the active control's dropdown as open, or
        ' while the form is disabled.
        If GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then
            Exit Sub
        End If
        If Not Me.Enabled Then
            Exit Sub
        End If

        Select Case e.KeyCode


            Case Keys.F5
                e.Handled = True
                ' F5 runs the same path as clicking OK and Escape the same as Cancel; Handled
                ' stops the key going further.
                btnOk_Click(Nothing, Nothing)

            Case Keys.Escape
                e.Handled = True
                btnCancel_Click(Nothing, Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' OKボタン押下時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click

        Dim sErrMsg As String = ""

        Try

            ' The log entry is written before the conditions are copied, so it is recorded even
            ' when saving then fails.
            FK01_WriteOpeLog("設定", "詳細設定の保存")

            '画面項目を条件構造体にセット
            If SetJoken(sErrMsg) < 0 Then
                ' Exit Sub still runs Finally, which shows the message from SetJoken and leaves
                ' the dialog open.
                Exit Sub
            End If

            'プリンター名保存
            Dim idx As Integer
            ' The same selected printer name is written under the keys at indices 0 and 1. The
            ' section is the form name with "002" replaced by "001", so FRM_DL15_002 becomes
            ' FRM_DL15_001, the section InitPrinter reads.
            For idx = 0 To 1
                Com05_IniSet(gstrMyPgIniFullPath,
                        Replace(Me.Name, "002", "001"),
                        MDL_DL15_001.m_iniKeyPrinterNm(idx),
                        Me.cboPrinter.SelectedItem.Text)
            Next


            '共有設定保存
            MDL_DL15_001.WriteUnyo_Kyoyu()

            ' Reached only when every step above succeeded; an exception skips it and the dialog
            ' stays open with the message shown.
            Me.DialogResult = Windows.Forms.DialogResult.OK

            Me.Close()

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            sErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name

        Finally

            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, "検収報告書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' キャンセルボタン押下時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        ' Closes without touching m_Joken or the ini file, so edits made in the dialog are
        ' dropped.
        Me.Close()

    End Sub

    ''' <summary>
    ''' エラーチェック処理
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Private Function ErrCheck(ByRef PO_ErrMsg As String) As Integer

        ' -255 is returned unless every step finishes; 0 marks success.
        ErrCheck = -255

        Try

            PO_ErrMsg = ""

            ' Trimmed in place so the box shows the same value SetJoken will store.
            txtHinNm.Text = Trim(txtHinNm.Text)

            'コードボックス入力値チェック
            txtBukaCd.CdCheck()   '部課 
            txtTantoCd.CdCheck()  '営業担当者コード
            txtHinCd.CdCheck()    '商品
            ' Each CdCheck runs the code box's own check on its current text.
            txtInpman.CdCheck()

            ErrCheck = 0

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name

        End Try
    End Function

    ''' <summary>
    ''' プリンタリストの設定
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <history>
    '''  </history>
    Private Function InitPrinter(ByRef PO_ErrMsg As String) As Integer

        InitPrinter = -255

        Dim sValue As String = ""

        Try

            Dim cbo As Ctl_GcColorCombo
            Dim idx As Integer

            ' With Step 2 the body runs once, for idx 0, and always fills cboPrinter.
            For idx = 0 To 1 Step 2
                '初期化
                cbo = cboPrinter
                Dim sWkPrintnm_Ini As String = ""
                Dim sWkDefaultPrintnm As String = ""

                'Iniファイルにプリンター名が登録されている場合
                If Com05_IniGet(gstrMyPgIniFullPath,
                           Replace(Me.Name, "002", "001"),
                           MDL_DL15_001.m_iniKeyPrinterNm(idx),
                           sValue) = 0 And sValue <> "" Then

                    sWkPrintnm_Ini = Trim(sValue)
                End If

                'ワンペリの場合、「ワンタッチペリー」を返す
                Dim sRetWanPrinter As String = Com02_CheckWanPrinter(sWkPrintnm_Ini, "", False)

                'プリンタリストを取得
                Dim asPrint() As String = FK04_GetPrinter(sWkDefaultPrintnm)

                'プリンタリストより、プリンタ初期値を取得する
                For i As Integer = 0 To asPrint.Length - 1
                    ' Each printer is added with the same string as display text and value.
                    cbo.AddList(asPrint(i), asPrint(i))
                Next i

                'プリンタ初期値を設定
                If sRetWanPrinter <> "" Then
                    ' A non-empty result from Com02_CheckWanPrinter is preselected, and this
                    ' branch has no fallback to the first item.
                    FK04_GetComboSelectIndex(cbo, sRetWanPrinter, True, 0, 1)
                Else
                    FK04_GetComboSelectIndex(cbo, sWkDefaultPrintnm, True, 0, 1)
                    'フラグメントプリンタ選択がない場合は、先頭（標準ないしは先頭ののプリンタ）を設定
                    If cbo.SelectedIndex = -1 And cbo.Items.Count > 0 Then
                        ' Example: if no item matched and the list holds three printers, item 0 is
                        ' chosen; an empty list leaves SelectedIndex at -1.
                        cbo.SelectedIndex = 0
                    End If
                End If

            Next

            InitPrinter = 0

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name

        End Try

    End Function

    ''' <summary>
    ''' 条件構造体を画面項目にセット
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer

        InitControl = -255

        Try

            With MDL_DL15_001.m_Joken

                '数量印字（小数点全ゼロの場合）
                Select Case .SurInjiDecZero
                    ' Any value other than Zero or Space checks the Nasi radio, so one radio of
                    ' each group ends checked.
                    Case MDL_DL15_001.enmInjiDecimalZero.Zero
                        radSurDecInjiZero.Checked = True
                    Case MDL_DL15_001.enmInjiDecimalZero.Space
                        radSurDecInjiSpace.Checked = True
                    Case Else
                        radSurDecInjiNasi.Checked = True
                End Select

                '単価印字（小数点全ゼロの場合）
                Select Case .TankaInjiDecZero
                    Case MDL_DL15_001.enmInjiDecimalZero.Zero
                        radTankaDecInjiZero.Checked = True
                    Case MDL_DL15_001.enmInjiDecimalZero.Space
                        radTankaDecInjiSpace.Checked = True
                    Case Else
                        radTankaDecInjiNasi.Checked = True
                End Select

                chkWrOn_Kensyu_Sd.Checked = .WrOn_Kensyu_Sd
                txtBukaCd.Text = .BukaCd
                ' Each code is set into its box and then CdCheck is run on it, in the same order
                ' as ErrCheck uses.
                txtBukaCd.CdCheck()

                txtTantoCd.Text = .TanCd
                txtTantoCd.CdCheck()
                txtHinCd.Text = .HinCd
                txtHinCd.CdCheck()


                txtHinNm.Text = .HinNm_Like
                txtInpman.Text = .Inpman
                txtInpman.CdCheck()

                chkSortTokskCd.Checked = .SortTokskCd
                chkSokudenPreviewOn.Checked = .SokudenPreviewOn

                'WebReport_Optionにより画面に表示する項目を切り替える
                If gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                    'WEBREPORT_OPTION「あり」
                    '即伝検収報告書(正)
                    lblWebReport_Sd.Visible = True
                    ' The checkbox is still loaded from m_Joken when hidden, so SetJoken writes
                    ' its unchanged value back.
                    chkWrOn_Kensyu_Sd.Visible = True
                Else
                    'WEBREPORT_OPTION「なし」
                    '即伝検収報告書(正)
                    lblWebReport_Sd.Visible = False
                    chkWrOn_Kensyu_Sd.Visible = False
                End If
            End With

            InitControl = 0

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name

        End Try
    End Function

    ''' <summary>
    ''' 画面項目を条件構造体にセット
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer

        SetJoken = -255

        Try

            With MDL_DL15_001.m_Joken

                '数量印字（小数点全ゼロの場合）
                Select Case True
                    ' Select Case True takes the first checked radio in order; if none is checked,
                    ' Nasi is stored, mirroring the mapping in InitControl.
                    Case radSurDecInjiZero.Checked
                        .SurInjiDecZero = MDL_DL15_001.enmInjiDecimalZero.Zero
                    Case radSurDecInjiSpace.Checked
                        .SurInjiDecZero = MDL_DL15_001.enmInjiDecimalZero.Space
                    Case Else
                        .SurInjiDecZero = MDL_DL15_001.enmInjiDecimalZero.Nasi
                End Select

                '単価印字（小数点全ゼロの場合）
                Select Case True
                    Case radTankaDecInjiZero.Checked
                        .TankaInjiDecZero = MDL_DL15_001.enmInjiDecimalZero.Zero
                    Case radTankaDecInjiSpace.Checked
                        .TankaInjiDecZero = MDL_DL15_001.enmInjiDecimalZero.Space
                    Case Else
                        .TankaInjiDecZero = MDL_DL15_001.enmInjiDecimalZero.Nasi
                End Select

                '即伝検収報告書(正)
                .WrOn_Kensyu_Sd = chkWrOn_Kensyu_Sd.Checked

                '部課
                .BukaCd = txtBukaCd.Text.Trim()
                '営業担当者コード
                .TanCd = txtTantoCd.Text.Trim()
                '商品コード
                .HinCd = txtHinCd.Text.Trim()
                '商品名
                .HinNm_Like = txtHinNm.Text.Trim()
                '入力者コード
                .Inpman = txtInpman.Text.Trim()


                '得意先コード順
                .SortTokskCd = chkSortTokskCd.Checked
                '即伝時にプレビューを表示する
                .SokudenPreviewOn = chkSokudenPreviewOn.Checked

            End With

            ' Every text value above is trimmed first, so leading or trailing spaces never reach
            ' m_Joken.
            SetJoken = 0

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name

        End Try

    End Function

    ''' <summary>
    ''' 印刷設定欄の表示処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Private Sub btnKyouyu_Click(sender As Object, e As EventArgs) Handles btnKyouyu.Click

        '印刷設定欄の表示処理
        DispJoken1(Not m_IsDispJoken1)

    End Sub
    ''' <summary>
    ''' 印刷設定欄の表示処理
    ''' </summary>
    ''' <param name="PI_IsDisp"></param>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Private Sub DispJoken1(ByVal PI_IsDisp As Boolean)

        '共有設定にあたる箇所を除いた高さを定数化
        Dim b As Integer = m_Height_Joken1 - 20

        ' b is the height removed when collapsing, the full height less the 20 that stays visible.
        ' Example: a full height of 150 gives b = 130, so collapsing shrinks the form by 130 and
        ' lifts grpJoken2, grpJoken3, grpJoken4 and Panel1 by 130; expanding reverses each change.
        If PI_IsDisp Then
            '共有設定（印刷設定）を表示
            grpJoken1.Height = m_Height_Joken1
            btnKyouyu.Text = "非表示"

            '高さを元に戻す
            Me.Height = Me.Height + b

            '固定条件以下の場所を下に下げる
            grpJoken2.Location = New Point(grpJoken2.Location.X, grpJoken2.Location.Y + b)
            grpJoken3.Location = New Point(grpJoken3.Location.X, grpJoken3.Location.Y + b)
            grpJoken4.Location = New Point(grpJoken4.Location.X, grpJoken4.Location.Y + b)

            'ボタンの場所を下に下げる
            Panel1.Location = New Point(Panel1.Location.X, Panel1.Location.Y + b)

            ' Each call shifts the layout by b whatever the current state, so callers pass a value
            ' based on this flag.
            m_IsDispJoken1 = True
        Else
            '共有設定（印刷設定）を非表示
            grpJoken1.Height = 20
            ' The group keeps 20 pixels of height, leaving its header and toggle button visible.
            btnKyouyu.Text = "表示"

            '高さ縮小
            Me.Height = Me.Height - b

            '固定条件以下の場所を上に上げる
            grpJoken2.Location = New Point(grpJoken2.Location.X, grpJoken2.Location.Y - b)
            grpJoken3.Location = New Point(grpJoken3.Location.X, grpJoken3.Location.Y - b)
            grpJoken4.Location = New Point(grpJoken4.Location.X, grpJoken4.Location.Y - b)

            'ボタンの場所を上に上げる
            Panel1.Location = New Point(Panel1.Location.X, Panel1.Location.Y - b)

            ' Recording the new state here lets btnKyouyu flip the panel on its next click.
            m_IsDispJoken1 = False
        End If

    End Sub


End Class
