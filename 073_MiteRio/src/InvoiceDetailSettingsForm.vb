' Shows and edits the invoice print detail settings, keeping the values in m_Joken and two printer
' names in the program's ini file. The constructor fills the deposit-group combo, copies m_Joken
' into the controls (InitControl), fills both printer combos from the ini file and the local
' printer list (InitPrinter), then collapses the shared-settings group. OK copies the controls
' back into m_Joken (SetJoken), writes both printer names to the ini file, calls WriteUnyo_Kyoyu
' and closes with DialogResult.OK. Each helper returns 0 on success, or -255 with a message in its
' ByRef argument, which the caller shows titled 請求書.
Imports GrapeCity.Win.Editors

Public Class InvoiceDetailSettingsForm

    ''' <summary>
    ''' Full designer height of grpJoken1, captured before the first collapse; DispJoken1 derives
    ''' every shift distance from it.
    ''' </summary>
    Private m_Height_Joken1 As Integer
    ''' <summary>
    ''' Whether grpJoken1 is expanded; starting False makes the constructor collapse the group.
    ''' </summary>
    Private m_IsDispJoken1 As Boolean = False
    ''' <summary>
    ''' Index 0 is the 請求 printer combo and index 1 the 控え combo, matching m_iniKeyPrinterNm(index),
    ''' so each 0 To 1 loop pairs a combo with its ini key.
    ''' </summary>
    Private m_cboPrinter(1) As Ctl_GcColorCombo

    ''' <summary>
    ''' コンストラクタ              [2021/9/05]
    ''' </summary>
    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        Dim strMsg As String = ""
        ' Errors from any step land in strMsg; Finally shows the message and sets DialogResult to
        ' Abort.
        Try
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            m_cboPrinter(0) = cboPrinter_Sei
            m_cboPrinter(1) = cboPrinter_Hikae

            cboNyukinGrpKbn.Items.Clear()
            ' The combo is filled before InitControl so that InitControl can select the stored
            ' group among real items.
            Call FK04_SetCombo_NyukinGrp(True, strMsg, cboNyukinGrpKbn)

            cboNyukinGrpKbn.SelectedIndex = 0

            ' A negative result leaves strMsg set, so the printer setup and the group collapse are
            ' skipped and Finally reports the error.
            If InitControl(strMsg) < 0 Then Exit Sub

            If InitPrinter(strMsg) < 0 Then Exit Sub

            '共有の表示状態
            m_Height_Joken1 = grpJoken1.Height
            ' The height captured on the previous line must be read before this call shrinks
            ' grpJoken1 to 20; read later, the full height would be lost.
            Call DispJoken1(m_IsDispJoken1)

            Me.ActiveControl = txtTokskBnr

        Catch ex As Exception
            ' Frame 0 is the current method, so the message names this class and this method under
            ' the exception text.
            Dim sf As StackFrame = (New StackTrace()).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                    sf.GetMethod.ReflectedType.ToString & vbCrLf &
                    sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "請求書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' KeyDown処理                  [2021/9/05]
    ''' </summary>
    Private Sub InvoiceDetailSettingsForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' While a drop-down is open, or the form is disabled, Esc and F5 are not taken over by the
        ' form.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub
        If Me.Enabled = False Then Exit Sub

        ' Esc runs the same code as the cancel button and F5 the same as OK; Handled stops the key
        ' from being processed further.
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                btnCancel_Click(Nothing, Nothing)
            Case Keys.F5
                e.Handled = True
                btnOk_Click(Nothing, Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' OKボタン処理              [2021/9/05]
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim strMsg As String = ""
        Try
            ' The operation log is written before any check, so an attempt is logged even when
            ' saving fails.
            Call FK01_WriteOpeLog("設定", "詳細設定の保存")

            ' CdCheck runs again on both code boxes before SetJoken reads their text.
            Call txtTokskBnr.CdCheck()
            Call txtTanCd.CdCheck()

            ' On failure the form stays open and Finally shows the message; nothing is written to
            ' the ini file.
            If SetJoken(strMsg) < 0 Then Exit Sub

            ' The section name is the form's Name with "002" replaced by "001", the same
            ' expression InitPrinter reads from, so each saved key is the one loaded next time.
            For index = 0 To 1
                Call Com05_IniSet(FK01.gstrMyPgIniFullPath,
                    Replace(Me.Name, "002", "001"),
                    MDL_DL18_Main.m_iniKeyPrinterNm(index), m_cboPrinter(index).SelectedItem.Text)
            Next
            Call WriteUnyo_Kyoyu()

            ' OK tells the caller that m_Joken and the ini file now hold the new settings.
            Me.DialogResult = DialogResult.OK
            Me.Close()

        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace()).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                    sf.GetMethod.ReflectedType.ToString & vbCrLf &
                    sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "請求書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' キャンセルボタン処理             [2021/9/07]
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' No values are written here: m_Joken changes only in SetJoken, so closing discards all
        ' edits.
        Me.Close()
    End Sub

    ''' <summary>
    ''' エラーチェック                [2021/8/31]
    ''' </summary>
    Private Function ErrCheck(ByRef PO_ErrMsg As String) As Integer
        ' No checks are made here: the message is cleared and 0 is returned; -255 remains only if
        ' an exception occurs.
        Dim RtnVal As Integer = -255
        Try

            PO_ErrMsg = ""
            RtnVal = 0

        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace()).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                    sf.GetMethod.ReflectedType.ToString & vbCrLf &
                    sf.GetMethod.Name
        End Try
        Return RtnVal
    End Function

    ''' <summary>
    ''' プリンタ情報の初期化処理            [2021/10/25]
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Private Function InitPrinter(ByRef PO_ErrMsg As String) As Integer

        Dim RtnVal As Integer = -255
        Dim strPrinterFromIni As String = ""
        Try
            ' iniファイルのプリンタ名＝現在のプリンタ一覧の表示名
            ' を前提としたiniファイルへの設定分を取得して、コンボボックスにセットする処理を行っている
            ' 更に、PC更新により新旧のPC間でプリンタ一覧の設定が異なる場合の
            ' プリンタの内部名と表示名の対応処理も組み込んである

            For index = 0 To 1
                Dim strName As String = ""
                ' The ini name is used only when the read returns 0 and the value is not empty;
                ' otherwise strName stays empty.
                If Com05_IniGet(FK01.gstrMyPgIniFullPath,
                            Replace(Me.Name, "002", "001"),
                            MDL_DL18_Main.m_iniKeyPrinterNm(index), strPrinterFromIni) = 0 _
                    And strPrinterFromIni <> "" Then
                    strName = Trim(strPrinterFromIni)
                End If
                ' 引数で渡されるプリンタ名には[共通]の文字は設定されない
                Dim strCompPrinterName As String = Com02_CheckWanPrinter(strName, "", False)

                ' ローカルプリンタを取得
                Dim strPrinterName As String = ""
                ' strPrinterName is the name the fallback branch selects.
                Dim allPrinters() As String = FK04_GetPrinter(strPrinterName)
                ' コンボボックスに設定
                For prx As Integer = 0 To allPrinters.Length - 1
                    ' Each printer name is added as both the display text and the value.
                    m_cboPrinter(index).AddList(allPrinters(prx), allPrinters(prx))
                Next

                ' A non-empty strCompPrinterName selects the printer named in the ini file; an
                ' empty one falls back to the default printer.
                If strCompPrinterName <> "" Then
                    ' iniファイルに書かれているプリンタがPCにインストールされていた場合
                    FK04_GetComboSelectIndex(m_cboPrinter(index), strCompPrinterName, True, 0, 1)
                Else
                    ' プリンタリストのプリンタ表示名とiniファイルに書かれているプリンタ名(表示名)が
                    ' 異なる場合(例、PC更新によるプリンタ名や表示の違い)はデフォルトプリンタをセットする。
                    FK04_GetComboSelectIndex(m_cboPrinter(index), strPrinterName, True, 0, 1)
                    ' If the default printer also matched no item, the first printer is chosen; an
                    ' empty list leaves no selection.
                    If m_cboPrinter(index).SelectedIndex = -1 And m_cboPrinter(index).Items.Count > 0 Then
                        m_cboPrinter(index).SelectedIndex = 0
                    End If
                End If

            Next
            ' 0 is returned only after both combos are set.
            RtnVal = 0

        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace()).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                    sf.GetMethod.ReflectedType.ToString & vbCrLf &
                    sf.GetMethod.Name
        End Try

        Return RtnVal

    End Function

    ''' <summary>
    ''' 初期処理                 [2021/9/03]
    ''' </summary>
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer
        Dim RtnVal As Integer = -255
        Try

            ' Copies m_Joken into the controls; SetJoken is the exact reverse mapping, so a new
            ' setting needs a line in both.
            With m_Joken


                chkInjiKubunKisai.Checked = .injiKubunKisai               '区分記載請求書等保存方式で印刷
                chkInjiTaxInvoiceNo.Checked = .injiTaxInvoiceNo           '登録番号を印刷する

                chkInjiNyukinMeisai.Checked = .injiNykMei                   '入金明細
                chkInjiHakkoDate.Checked = .injiHakkoYmd                  '発行日
                chkInjiSeqskAdd.Checked = .injiSeqskAdr                  '宛先住所
                chkInjiIkkatuKeizoku.Checked = .injiIkkatuKeizoku         '一括レンタルの継続伝票
                chkInjiIkkatuHenkyaku.Checked = .injiIkkatuHenkyaku       '一括レンタルの返却伝票

                chkGenbaBetu.Checked = .genbaBetu                         '現場別に出力する

                chkGokeiUriOnly.Checked = .gokeiUriOnly                   '今回請求額は売上のみ合計する
                chkFuyoFukumu.Checked = .FuyoFukumu                       '請求書種類が「不要」の請求先を含む
                chkFuyoFukumu.Checked = .FuyoFukumu                       '請求書種類が「不要」の請求先を含む
                ' Any Jogai value not listed here, including None, checks radJogai_None.
                Select Case .Jogai
                    Case MDL_FK26_SEIQ.enmFk26Jogai.Uri_Nyk_Seq_Zero  '売上・入金・請求額が全て０円
                        radJogai_Uri_Nyu_Sei_Zero.Checked = True
                    Case MDL_FK26_SEIQ.enmFk26Jogai.Uri_Seq_Zero     '売上・請求額が全て０円
                        radJogai_Uri_Sei_Zero.Checked = True
                    Case MDL_FK26_SEIQ.enmFk26Jogai.Uri_Zero         '売上額が０円
                        radJogai_Uri_Zero.Checked = True
                    Case MDL_FK26_SEIQ.enmFk26Jogai.Seq_Zero         '請求額が０円
                        radJogai_Sei_Zero.Checked = True
                    Case Else  '除外なし
                        radJogai_None.Checked = True
                End Select

                ' Zero and Space check their own buttons; any other value checks the なし button,
                ' which SetJoken maps back to Nasi.
                Select Case .SurInjiDecZero       '数量印字少数部0時
                    Case BillingPrintModule.enmInjiDecimalZero.Zero   '0を印字
                        radSurDecInjiZero.Checked = True
                    Case BillingPrintModule.enmInjiDecimalZero.Space  'ｽﾍﾟｰｽ埋め
                        radSurDecInjiSpace.Checked = True
                    Case Else    'なし
                        radSurDecInjiNasi.Checked = True
                End Select
                Select Case .TankaInjiDecZero     '単価印字少数部0時
                    Case BillingPrintModule.enmInjiDecimalZero.Zero
                        radTankaDecInjiZero.Checked = True
                    Case BillingPrintModule.enmInjiDecimalZero.Space
                        radTankaDecInjiSpace.Checked = True
                    Case Else
                        radTankaDecInjiNasi.Checked = True
                End Select

                txtTokskBnr.Text = .TokskBnrCd
                ' CdCheck runs after Text is set so that the loaded code is checked in the same
                ' way as a typed one.
                txtTokskBnr.CdCheck()
                txtTanCd.Text = .TanCd
                txtTanCd.CdCheck()
                ' The stored group text is matched against the items added in the constructor.
                Call FK04_GetComboSelectIndex(cboNyukinGrpKbn, .NyukinGrpKbn, True, 0, 1)       '入金グループ区分
                chkGokeiSeiqsyo.Checked = .chkGokeiSeiqsyo          '合計請求書出力

                chkInji_TokskTanNm.Checked = .injiTokskTanNm       '得意先担当者名

            End With

            RtnVal = 0

        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace()).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                    sf.GetMethod.ReflectedType.ToString & vbCrLf &
                    sf.GetMethod.Name
        End Try
        Return RtnVal
    End Function

    ''' <summary>
    ''' メモリに設定値を保存            [2021/10/06]
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer
        Dim RtnVal As Integer = -255
        Try

            ' Writes the controls back into m_Joken, field for field, in the reverse of
            ' InitControl.
            With m_Joken

                .injiKubunKisai = chkInjiKubunKisai.Checked     '区分記載請求書等保存方式で印刷
                .injiTaxInvoiceNo = chkInjiTaxInvoiceNo.Checked '登録番号を印刷する

                .injiNykMei = chkInjiNyukinMeisai.Checked       '入金明細
                .injiHakkoYmd = chkInjiHakkoDate.Checked        '発行日
                .injiSeqskAdr = chkInjiSeqskAdd.Checked         '宛先住所
                .injiIkkatuKeizoku = chkInjiIkkatuKeizoku.Checked   '一括レンタルの継続伝票
                .injiIkkatuHenkyaku = chkInjiIkkatuHenkyaku.Checked '一括レンタルの返却伝票
                .genbaBetu = chkGenbaBetu.Checked               '現場別に出力する

                .gokeiUriOnly = chkGokeiUriOnly.Checked         '今回請求額は売上のみ合計する
                .FuyoFukumu = chkFuyoFukumu.Checked             '請求書種類が「不要」の請求先を含む
                ' Select Case True takes the first checked button in this order; for example, with
                ' radJogai_Uri_Zero checked, Jogai becomes Uri_Zero, and with none checked it
                ' becomes None.
                Select Case True
                    Case radJogai_Uri_Nyu_Sei_Zero.Checked
                        .Jogai = MDL_FK26_SEIQ.enmFk26Jogai.Uri_Nyk_Seq_Zero '売上・入金・請求額が全て０円
                    Case radJogai_Uri_Sei_Zero.Checked
                        .Jogai = MDL_FK26_SEIQ.enmFk26Jogai.Uri_Seq_Zero     '売上・請求額が全て０円
                    Case radJogai_Uri_Zero.Checked
                        .Jogai = MDL_FK26_SEIQ.enmFk26Jogai.Uri_Zero         '売上額が０円
                    Case radJogai_Sei_Zero.Checked
                        .Jogai = MDL_FK26_SEIQ.enmFk26Jogai.Seq_Zero         '請求額が０円
                    Case Else
                        .Jogai = MDL_FK26_SEIQ.enmFk26Jogai.None         '除外なし
                End Select
                Select Case True         '数量印字少数部0時
                    Case radSurDecInjiZero.Checked
                        .SurInjiDecZero = BillingPrintModule.enmInjiDecimalZero.Zero
                    Case radSurDecInjiSpace.Checked
                        .SurInjiDecZero = BillingPrintModule.enmInjiDecimalZero.Space
                    Case Else
                        .SurInjiDecZero = BillingPrintModule.enmInjiDecimalZero.Nasi
                End Select
                Select Case True         '単価印字少数部0時
                    Case radTankaDecInjiZero.Checked
                        .TankaInjiDecZero = BillingPrintModule.enmInjiDecimalZero.Zero
                    Case radTankaDecInjiSpace.Checked
                        .TankaInjiDecZero = BillingPrintModule.enmInjiDecimalZero.Space
                    Case Else
                        .TankaInjiDecZero = BillingPrintModule.enmInjiDecimalZero.Nasi
                End Select
                ' Codes are stored trimmed, so leading and trailing spaces typed by the user are
                ' not kept.
                .TokskBnrCd = txtTokskBnr.Text.Trim
                .TanCd = txtTanCd.Text.Trim
                ' The item's trimmed text is stored, and InitControl matches this same text when
                ' the form next opens.
                .NyukinGrpKbn = cboNyukinGrpKbn.SelectedItem.Text.Trim       '入金グループ区分
                .chkGokeiSeiqsyo = chkGokeiSeiqsyo.Checked      '合計請求書出力
                .injiTokskTanNm = chkInji_TokskTanNm.Checked    '得意先担当者名

            End With

            RtnVal = 0

        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace()).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                    sf.GetMethod.ReflectedType.ToString & vbCrLf &
                    sf.GetMethod.Name
        End Try
        Return RtnVal
    End Function

    ''' <summary>
    ''' 	共有表示ボタン押下処理           [2021/10/05]
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnKyouyu_Click(sender As Object, e As EventArgs) Handles btnKyouyu.Click
        ' Passing the negated state makes expand and collapse alternate, which DispJoken1's
        ' relative moves depend on.
        Call DispJoken1(Not m_IsDispJoken1)
    End Sub

    ''' <summary>
    ''' 共有設定の表示処理           [2021/10/05]
    ''' </summary>
    ''' <param name="PI_IsDisp"></param>
    Private Sub DispJoken1(ByVal PI_IsDisp As Boolean)
        '表示非表示に該当するスペース
        Dim height As Integer = m_Height_Joken1 - 20

        ' The shift is the full height minus the 20-pixel header; for a 120-pixel group the form
        ' grows or shrinks by 100, and grpJoken2, grpJoken3, grpJoken4 and Panel1 move by 100.
        If PI_IsDisp = True Then
            grpJoken1.Height = m_Height_Joken1
            btnKyouyu.Text = "非表示"

            ' All moves are relative to the current positions, so each call must take the opposite
            ' state to the one before it.
            Me.Height += height                       'フォーム高さ
            grpJoken2.Location = New Point(grpJoken2.Location.X, grpJoken2.Location.Y + height)   '都度指定
            grpJoken3.Location = New Point(grpJoken3.Location.X, grpJoken3.Location.Y + height)   '固定条件
            grpJoken4.Location = New Point(grpJoken4.Location.X, grpJoken4.Location.Y + height)   '印刷設定
            Panel1.Location = New Point(Panel1.Location.X, Panel1.Location.Y + height)   'ボタンスペース

            m_IsDispJoken1 = True
        Else
            ' 20 pixels keeps only the group's header row visible.
            grpJoken1.Height = 20
            btnKyouyu.Text = "表示"

            Me.Height -= height                      'フォーム高さ
            grpJoken2.Location = New Point(grpJoken2.Location.X, grpJoken2.Location.Y - height)  '都度指定
            grpJoken3.Location = New Point(grpJoken3.Location.X, grpJoken3.Location.Y - height)  '固定条件
            grpJoken4.Location = New Point(grpJoken4.Location.X, grpJoken4.Location.Y - height)  '印刷設定
            Panel1.Location = New Point(Panel1.Location.X, Panel1.Location.Y - height)   'ボタンスペース

            m_IsDispJoken1 = False
        End If
    End Sub

End Class
