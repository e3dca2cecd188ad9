''' <summary>
''' Dialog that loads the report conditions in m_Joken into its controls, lets the user change them
''' and choose a printer, and writes them back on OK. The constructor runs InitControl, then fills
''' cboPrinter and selects the printer saved last time in the INI section shared with the matching
''' 001 form, falling back to the PC's printer and then to the first entry. On OK (the button or
''' F5), ErrCheck, SetJoken and the INI save run in that order, and DialogResult becomes OK only if
''' all three succeed. InitControl and txtKeta_TextChanged apply the same rule for locking the
''' stock-state panel, so the two must be changed together. The helper functions return 0 on success
''' and -255 on failure, passing any exception text back through PO_ErrMsg.
''' </summary>
Public Class FRM_LZ11_002

    Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        Dim strErrMsg As String = ""
        ' Receives the printer name saved by the last successful OK, which btnOk_Click writes
        ' under the same key.
        Dim strZenkaiPrinter As String = ""   '前回設定共通項目（１）印刷設定

        Try
            Dim strPcPrinter As String   '既定のプリンタ
            Dim strCommon As String   '初期設定共通項目（１）印刷設定
            Dim strPrinter As String   '選択するプリンタ

            'ファンクション指定
            Call CtlDef.SetShortcuts(Me, Me.GcShortcut1, Nothing, True)

            lblHinKbnNm1.Text = gstrHIN_KBN1
            lblHinKbnNm2.Text = gstrHIN_KBN2
            lblHinKbnNm3.Text = gstrHIN_KBN3
            lblHinKbnNm4.Text = gstrHIN_KBN4
            lblHinKbnNm5.Text = gstrHIN_KBN5

            '画面コントロールの初期状態を設定
            If Me.InitControl(strErrMsg) < 0 Then
                ' Exit Sub inside Try still runs Finally, which shows InitControl's error text and
                ' sets DialogResult to Abort.
                Exit Sub
            End If

            '初期設定を読込む
            strPcPrinter = ""
            strCommon = ""
            'ＰＧ設定情報（FormNo_001.ini）より「前回起動情報」を取得　プリンタ
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", strZenkaiPrinter) = 0 And strZenkaiPrinter <> "" Then
                strCommon = Trim(strZenkaiPrinter)
            End If

            ' An empty result here sends the selection below to the strPcPrinter fallback instead.
            strPrinter = Com02.Com02_CheckWanPrinter(strCommon, "", False)

            Dim arrPrinter() As String        'プリンタリスト
            Dim i As Integer
            Dim objCBO As Object

            'プリンタ一覧取得
            arrPrinter = FK04.FK04_GetPrinter(strPcPrinter)

            'プリンタ一覧表取得
            For i = 0 To arrPrinter.Length - 1
                cboPrinter.Items.Add(arrPrinter(i))
            Next i

            If strPrinter <> "" Then
                objCBO = cboPrinter
                Call FK04.FK04_GetComboSelectIndex(objCBO, strPrinter, True, 0, 1)
            Else
                objCBO = cboPrinter
                Call FK04.FK04_GetComboSelectIndex(objCBO, strPcPrinter, True, 0, 1)
                ' If the fallback name matched no item, the first printer is selected, so a
                ' non-empty list never starts with nothing selected.
                If cboPrinter.SelectedIndex = -1 And cboPrinter.Items.Count > 0 Then
                    cboPrinter.SelectedIndex = 0
                End If
            End If


            ' Sets the initial focus to the sort-order combo.
            Me.ActiveControl = Me.cboHinNarabi

            ' Finally still runs after this, but strErrMsg is empty, so no message is shown.
            Exit Sub

        Catch ex As Exception
            Dim objTrace As New System.Diagnostics.StackTrace()
            ' Frame 0 of a StackTrace created here is the current method, so the message names
            ' this class and method under the exception text.
            strErrMsg = ex.Message & vbCrLf & vbCrLf & objTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objTrace.GetFrame(0).GetMethod.Name
        Finally
            '例外の検知
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "帳簿在庫一覧表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Abort lets the caller tell that the dialog failed during setup, as distinct from
                ' OK or a plain close.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    '*********************************************************************************
    '   機能：キープレビューイベント
    '   引数：なし
    '   戻値：なし
    '*********************************************************************************
    Private Sub FRM_LZ11_002_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        ' While a custom control's drop-down is open, Esc and F5 are left to that control rather
        ' than cancelling or confirming the dialog.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub
        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Escape  'ESCキー　キャンセルボタン動作
                e.Handled = True
                Call Me.btnCancel_Click(Nothing, Nothing)
            Case Keys.F5   'F5キー　OKボタン動作
                e.Handled = True
                Call Me.btnOk_Click(Nothing, Nothing)
        End Select
    End Sub

    '*********************************************************************************
    '   機能：ＯＫボタン押下時処理
    '   引数：sender : このイベントを発生させたオブジェクト
    '       ：e      : イベントに関連付けられているイベントデータ
    '   戻値：なし
    '*********************************************************************************
    Private Sub btnOk_Click(sender As System.Object, e As System.EventArgs) Handles btnOk.Click
        ' Stays empty when ErrCheck fails validation, because ErrCheck shows its own message;
        ' Finally then shows nothing more.
        Dim strErrMsg As String = ""        'エラーメッセージ

        Try

            ' エラーチェック
            If Me.ErrCheck(strErrMsg) < 0 Then
                Exit Sub
            End If

            ' 画面の設定を条件に格納
            If Me.SetJoken(strErrMsg) < 0 Then
                Exit Sub
            End If

            ' 初期設定　共通項目（１）印刷設定の保存
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", cboPrinter.SelectedItem.Text)

            ' Set before Close so the caller sees OK. Any exception above skips this line and
            ' leaves the result unchanged.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK

            'ウィンドウを閉じる
            Me.Close()

            Exit Sub
        Catch ex As Exception
            Dim objTrace As New System.Diagnostics.StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & objTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objTrace.GetFrame(0).GetMethod.Name
        Finally
            '例外の検知
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "帳簿在庫一覧表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    '*********************************************************************************
    '   機能：キャンセルボタン押下時処理
    '   引数：sender : このイベントを発生させたオブジェクト
    '       ：e      : イベントに関連付けられているイベントデータ
    '   戻値：なし
    '*********************************************************************************
    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click

        ' Closes without calling SetJoken or saving the printer, so m_Joken and the INI file keep
        ' their previous values.
        Me.Close()

    End Sub

    '*********************************************************************************
    '   機能：画面コントロールの初期状態をを設定する
    '   引数：PO_ErrMsg : エラーメッセージ
    '   戻値：＝0　：　正常
    '      ：≠0　：　エラー
    '*********************************************************************************
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 unless every assignment below succeeds; an exception leaves -255 and fills
        ' PO_ErrMsg.
        InitControl = -255
        Try
            With m_Joken

                '----------------------------------------------------------------------
                'オプション情報
                '----------------------------------------------------------------------
                cboHinNarabi.SelectedIndex = CInt(.HinJun)
                txtHinKbn1.Text = .HinKbn1
                txtHinKbn2.Text = .HinKbn2
                txtHinKbn3.Text = .HinKbn3
                txtHinKbn4.Text = .HinKbn4
                txtHinKbn5.Text = .HinKbn5
                ' Assigning txtKeta.Text can raise txtKeta_TextChanged. The panel block below runs
                ' afterwards and sets the final panel state.
                If .TanpinOn = True Then
                    txtKeta.Text = ""
                    txtKeta.ReadOnly = True
                    txtKeta.TabStop = False
                Else
                    txtKeta.Text = .Keta
                    txtKeta.ReadOnly = False
                    txtKeta.TabStop = True
                End If

                ' The panel is editable only when TanpinOn is False, Tyohyo is SoukoHin and Keta
                ' is empty. For example, SoukoHin with Keta "3" locks the panel and forces no
                ' condition.
                If .TanpinOn = True OrElse .Tyohyo <> TyohyoSyu.SoukoHin _
                        OrElse .Keta <> "" Then
                    '単品１件印刷　以外,;桁集計がある場合は在庫状態を操作できない
                    radZaikoNoCheck.Checked = True
                    pnlZaiko.Enabled = False
                    pnlZaiko.BackColor = CtlDef.lockedBackColor
                Else
                    pnlZaiko.Enabled = True
                    pnlZaiko.BackColor = System.Drawing.Color.Transparent
                    Select Case .Zaiko
                        Case ZaikoJotai.WareOnly   '最低在庫割れのみ
                            radZaikoWare.Checked = True
                        Case ZaikoJotai.KoeOnly    '最大在庫超のみ
                            radZaikoKoe.Checked = True
                        Case Else                  '無条件
                            radZaikoNoCheck.Checked = True
                    End Select
                End If

                chkJogai_Hassei0.Checked = .Jogai_Hassei0
                chkJogai_EndZan0.Checked = .Jogai_EndZan0
                chkJogai_All0.Checked = .Jogai_All0

                chkSoukoKbn_Jisya.Checked = .SoukoKbn_Jisya
                chkSoukoKbn_ZaikoNotNeed.Checked = .SoukoKbn_ZaikoNotNeed
                chkSoukoKbn_Azuke.Checked = .SoukoKbn_Azuke
                chkSoukoKbn_Azukari.Checked = .SoukoKbn_Azukari

                radZaikoYou_All.Checked = .ZaikoYou_All
                ' Both radio buttons come from one Boolean, so exactly one of them starts checked.
                radZaikoYou_Only.Checked = Not .ZaikoYou_All

            End With

            '----------------------------------------------------------------------
            'まとめ
            '----------------------------------------------------------------------
            InitControl = 0

        Catch ex As Exception
            Dim objTrace As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objTrace.GetFrame(0).GetMethod.Name
        End Try
        Return InitControl
    End Function

    '*********************************************************************************
    '   機能：エラーチェック
    '   引数：PO_ErrMsg    : エラーメッセージ
    '   戻値：= 0：正常終了
    '       ：≠ 0：異常終了
    '*********************************************************************************
    Private Function ErrCheck(ByRef PO_ErrMsg As String) As Integer

        ' Left at -255 on validation failure with PO_ErrMsg empty, because the warning has already
        ' been shown here.
        ErrCheck = -255

        Try

            PO_ErrMsg = ""

            '----------------------------------------------------------------------
            '倉庫区分
            '----------------------------------------------------------------------
            If chkSoukoKbn_Jisya.Checked = False And chkSoukoKbn_ZaikoNotNeed.Checked = False AndAlso chkSoukoKbn_Azuke.Checked = False And chkSoukoKbn_Azukari.Checked = False Then
                Me.ActiveControl = Me.chkSoukoKbn_Jisya
                MessageBox.Show("倉庫区分は１つ以上チェックを付けてください", "帳簿在庫一覧表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If

            '----------------------------------------------------------------------
            'プリンタ
            '----------------------------------------------------------------------
            If Trim(cboPrinter.Text) = "" Then
                Me.ActiveControl = Me.cboPrinter
                MessageBox.Show("プリンタを選択してください", "帳簿在庫一覧表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If

            '----------------------------------------------------------------------
            'まとめ
            '----------------------------------------------------------------------
            ErrCheck = 0

        Catch ex As Exception
            Dim objTrace As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objTrace.GetFrame(0).GetMethod.Name
        End Try

    End Function

    '*********************************************************************************
    '   機能：画面の設定を帳簿在庫一覧表の条件に格納する
    '   引数：PO_ErrMsg : エラーメッセージ
    '   戻値：＝0　：　正常
    '      ：≠0　：　エラー
    '*********************************************************************************
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer

        SetJoken = -255
        Try
            With m_Joken

                '----------------------------------------------------------------------
                'オプション情報
                '----------------------------------------------------------------------
                .HinJun = CType(cboHinNarabi.SelectedIndex, HinNarabi)
                .HinKbn1 = txtHinKbn1.Text
                .HinKbn2 = txtHinKbn2.Text
                .HinKbn3 = txtHinKbn3.Text
                .HinKbn4 = txtHinKbn4.Text
                .HinKbn5 = txtHinKbn5.Text
                ' While TanpinOn is True this stays empty, because InitControl cleared txtKeta and
                ' made it read-only.
                .Keta = txtKeta.Text

                ' When the panel is locked, radZaikoNoCheck is forced on, so the condition saved
                ' here is NoCheck.
                If radZaikoWare.Checked = True Then
                    .Zaiko = ZaikoJotai.WareOnly    '在庫状態　最低在庫割れのみ
                ElseIf radZaikoKoe.Checked = True Then
                    .Zaiko = ZaikoJotai.KoeOnly     '在庫状態　最大在庫超のみ
                Else
                    .Zaiko = ZaikoJotai.NoCheck     '在庫状態　無条件
                End If

                .Jogai_Hassei0 = chkJogai_Hassei0.Checked
                .Jogai_EndZan0 = chkJogai_EndZan0.Checked
                .Jogai_All0 = chkJogai_All0.Checked

                .SoukoKbn_Jisya = chkSoukoKbn_Jisya.Checked
                .SoukoKbn_ZaikoNotNeed = chkSoukoKbn_ZaikoNotNeed.Checked
                .SoukoKbn_Azuke = chkSoukoKbn_Azuke.Checked
                .SoukoKbn_Azukari = chkSoukoKbn_Azukari.Checked

                ' Only the All flag is stored; InitControl derives the Only button as its
                ' negation.
                .ZaikoYou_All = radZaikoYou_All.Checked

            End With

            '----------------------------------------------------------------------
            'まとめ
            '----------------------------------------------------------------------
            SetJoken = 0

        Catch ex As Exception
            Dim objTrace As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objTrace.GetFrame(0).GetMethod.Name
        End Try

        Return SetJoken
    End Function

    ''' <summary>
    ''' Applies InitControl's panel rule again as the user edits Keta. Any non-empty text forces
    ''' NoCheck and locks the panel. Clearing it unlocks the panel only when TanpinOn is False and
    ''' Tyohyo is SoukoHin, and it leaves NoCheck selected rather than restoring the earlier choice.
    ''' </summary>
    Private Sub txtKeta_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtKeta.TextChanged

        If txtKeta.Text = "" Then
            If m_Joken.TanpinOn = False Then
                If m_Joken.Tyohyo = TyohyoSyu.SoukoHin Then
                    '単品１件印刷以外は在庫状態を操作できない
                    pnlZaiko.Enabled = True
                    pnlZaiko.BackColor = System.Drawing.Color.Transparent
                End If
            End If
        Else
            radZaikoNoCheck.Checked = True
            pnlZaiko.Enabled = False
            pnlZaiko.BackColor = CtlDef.lockedBackColor
        End If

    End Sub
End Class
