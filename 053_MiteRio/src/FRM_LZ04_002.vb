''' <summary>
''' Collects report conditions (five item-category codes, zero-quantity exclusions, warehouse
''' categories, an in-stock option) and a printer, reading from and writing back to the shared
''' m_Joken condition object. The constructor fills the controls through InitControl, then fills the
''' printer combo and preselects the printer remembered in an ini file. OK runs ErrCheck, then
''' SetJoken, then saves the printer and closes with DialogResult.OK; Cancel closes without touching
''' m_Joken. Each helper returns 0 on success or -255 on error with the exception text in its ByRef
''' message, which the caller shows in its Finally block.
''' </summary>
Public Class FRM_LZ04_002

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' Any text left here when the Try ends is shown in Finally and aborts the dialog;
        ' InitControl fills it only on an exception.
        Dim strErrMsg As String = ""

        Dim wkPrn As String = "" '2021/02/10

        Try

            '自分のショートカットキー設定
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            '品区分名称の表示
            lblHinKbnNm1.Text = gstrHIN_KBN1
            lblHinKbnNm2.Text = gstrHIN_KBN2
            lblHinKbnNm3.Text = gstrHIN_KBN3
            lblHinKbnNm4.Text = gstrHIN_KBN4
            lblHinKbnNm5.Text = gstrHIN_KBN5

            '画面項目の初期化
            If InitControl(strErrMsg) < 0 Then
                ' Exit Sub still runs Finally, so an InitControl failure shows its message and
                ' sets DialogResult.Abort.
                Exit Sub
            End If

            Dim strLastPrn As String = ""   '前回印刷した時に選択したプリンタ
            Dim wkLastPrn As String = ""    '2021/02/10

            '前回のプリンター名の読込
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", wkPrn) = 0 And wkPrn <> "" Then
                wkLastPrn = Trim(wkPrn)
            End If

            '2021/02/10
            Dim strKigoPrn As String = Com02.Com02_CheckWanPrinter(wkLastPrn, "", False)

            'プリンタ情報を取得
            Dim strPrinter() As String = FK04.FK04_GetPrinter(strLastPrn)

            ' Each returned printer name becomes one combo item, in the order returned.
            For i As Integer = 0 To strPrinter.Length - 1
                cboPrinter.Items.Add(strPrinter(i))

            Next

            If strKigoPrn <> "" Then '2021/02/10
                FK04.FK04_GetComboSelectIndex(cboPrinter, strKigoPrn, True, 0, 1)
            Else
                FK04.FK04_GetComboSelectIndex(cboPrinter, strLastPrn, True, 0, 1)

                ' The fallback to the first printer exists only in this branch; with an empty list
                ' nothing is selected, and ErrCheck's blank-text check then stops OK.
                If cboPrinter.SelectedIndex = -1 And cboPrinter.Items.Count > 0 Then
                    cboPrinter.SelectedIndex = 0
                End If
            End If

            'フォーカス設定
            Me.ActiveControl = txtHinKbn1

        Catch ex As Exception

            ' GetFrame(0) is the frame of the running method, so the message ends with this class
            ' and method name.
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf _
                      & objStackFrame.GetMethod().Name

        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "整備台帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort tells the caller that setup failed.
                Me.DialogResult = DialogResult.Abort
            End If

        End Try

    End Sub

    Private Sub FRM_LZ04_002_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Keys pressed while a custom dropdown is open are left to that control.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then
            Exit Sub
        End If

        If Me.Enabled = False Then
            Exit Sub
        End If

        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                ' Escape and F5 reuse the button handlers with Nothing arguments; neither handler
                ' reads sender or e.
                btnCancel_Click(Nothing, Nothing)
                Exit Sub
            Case Keys.F5
                e.Handled = True
                btnOk_Click(Nothing, Nothing)
                Exit Sub
            Case Keys.Enter
                ' Enter on any of the three mark radio buttons moves focus to the printer combo;
                ' on other controls Enter is left unhandled.
                Select Case Me.ActiveControl.Name
                    Case "radMarkAll", "radMarkOn", "radMarkOff"
                        e.Handled = True
                        Me.ActiveControl = cboPrinter
                End Select
        End Select

    End Sub

    '=========================================================================================
    '　処　理：ＯＫボタンクリック処理
    '　戻り値：なし
    '　備　考：
    '=========================================================================================
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click

        Dim strErrMsg As String = ""

        Try

            'エラーチェック
            If ErrCheck(strErrMsg) < 0 Then
                Exit Sub
            End If

            '条件セット
            If SetJoken(strErrMsg) < 0 Then
                Exit Sub
            End If

            '選択したプリンタ名
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", cboPrinter.SelectedItem.Text)

            ' DialogResult.OK tells the caller that m_Joken now holds the new conditions.
            Me.DialogResult = DialogResult.OK
            Me.Close()

        Catch ex As Exception

            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf _
                      & objStackFrame.GetMethod().Name

        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "整備台帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    '=========================================================================================
    '　処　理：キャンセルボタンクリック処理
    '　戻り値：なし
    '　備　考：
    '=========================================================================================
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        'キャンセル
        Me.Close()

    End Sub

    '=========================================================================================
    '　処　理：画面項目の初期化
    '　戻り値：0:正常終了　-255:エラー
    '　備　考：
    '=========================================================================================
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 unless every assignment completes, so an exception returns the error code.
        Dim RtnCode As Integer = -255

        Try

            With m_Joken
                '品区分
                txtHinKbn1.Text = .ItemKindCode1
                txtHinKbn2.Text = .ItemKindCode2
                txtHinKbn3.Text = .ItemKindCode3
                txtHinKbn4.Text = .ItemKindCode4
                txtHinKbn5.Text = .ItemKindCode5

                '除外項目
                chkJogai_Hassei0.Checked = .Jogai_Hassei0  '発生数量０除外
                chkJogai_All0.Checked = .Jogai_All0        '同時に全て０除外

                '倉庫区分
                chkSoukoKbn_Jisya.Checked = .SoukoKbn_Jisya                 '自社
                chkSoukoKbn_ZaikoNotNeed.Checked = .SoukoKbn_ZaikoNotNeed   '直送等在庫管理不要
                chkSoukoKbn_Azuke.Checked = .SoukoKbn_Azuke                 '預け
                chkSoukoKbn_Azukari.Checked = .SoukoKbn_Azukari             '預り

                '在庫有の商品  2021/03/12
                radZaikoYou_All.Checked = .ZaikoYou_All             'する
                ' Both radio buttons are set from the single ZaikoYou_All flag, as opposites.
                radZaikoYou_Only.Checked = Not (.ZaikoYou_All)      'しない

            End With

            RtnCode = 0

        Catch ex As Exception

            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf _
                      & objStackFrame.GetMethod().Name

        End Try
        InitControl = RtnCode

    End Function

    '=========================================================================================
    '　処　理：エラーチェック
    '　戻り値：0:正常終了　-255:エラー
    '　備　考：
    '=========================================================================================
    Private Function ErrCheck(ByRef PO_ErrMsg As String) As Integer

        Dim RtnCode As Integer = -255

        Try

            ' Cleared first, so a validation failure returns -255 with an empty message, which
            ' btnOk_Click treats as already reported.
            PO_ErrMsg = ""

            '倉庫区分・・・いずれか一つは必須
            If chkSoukoKbn_Jisya.Checked = False And chkSoukoKbn_ZaikoNotNeed.Checked = False AndAlso chkSoukoKbn_Azuke.Checked = False And chkSoukoKbn_Azukari.Checked = False Then
                Me.ActiveControl = chkSoukoKbn_Jisya
                MessageBox.Show("倉庫区分は１つ以上チェックを付けてください", "整備台帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return RtnCode
            End If

            '印刷指定をしていない場合はエラー  2014/09/02
            If Trim(cboPrinter.Text) = "" Then
                Me.ActiveControl = cboPrinter
                MessageBox.Show("プリンタを選択してください", "整備台帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return RtnCode
            End If

            RtnCode = 0

        Catch ex As Exception

            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf _
                      & objStackFrame.GetMethod().Name
        End Try

        Return RtnCode

    End Function

    '=========================================================================================
    '　処　理：条件セット
    '　戻り値：0:正常終了　-255:エラー
    '　備　考：
    '=========================================================================================
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer

        Dim RtnCode As Integer = -255

        Try

            ' Mirrors InitControl, copying each control back into m_Joken field for field.
            With m_Joken

                '品区分
                .ItemKindCode1 = txtHinKbn1.Text
                .ItemKindCode2 = txtHinKbn2.Text
                .ItemKindCode3 = txtHinKbn3.Text
                .ItemKindCode4 = txtHinKbn4.Text
                .ItemKindCode5 = txtHinKbn5.Text

                '除外項目
                .Jogai_Hassei0 = chkJogai_Hassei0.Checked  '発生数量０除外
                .Jogai_All0 = chkJogai_All0.Checked        '同時に全て０除外

                '倉庫区分
                .SoukoKbn_Jisya = chkSoukoKbn_Jisya.Checked                 '自社
                .SoukoKbn_ZaikoNotNeed = chkSoukoKbn_ZaikoNotNeed.Checked   '直送等在庫管理不要
                .SoukoKbn_Azuke = chkSoukoKbn_Azuke.Checked                 '預け
                .SoukoKbn_Azukari = chkSoukoKbn_Azukari.Checked             '預り

                '在庫有の商品  2021/03/12
                .ZaikoYou_All = radZaikoYou_All.Checked
            End With

            RtnCode = 0

        Catch ex As Exception

            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf _
                      & objStackFrame.GetMethod().Name

        End Try

        Return RtnCode

    End Function

End Class
