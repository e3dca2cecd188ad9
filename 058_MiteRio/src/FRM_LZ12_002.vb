''' <summary>
''' Dialog that edits the print conditions held in m_Joken and chooses the printer for them. The
''' constructor copies m_Joken into the controls through InitControl and preselects a printer, using
''' the name last saved in the ini file under the section named for the form with "002" changed to
''' "001". On OK, ErrCheck validates, SetJoken writes the controls back into m_Joken, and the chosen
''' printer name is saved under that same key before the form returns OK. InitControl, ErrCheck and
''' SetJoken share one convention: they start at -255, set 0 only on success, and report an
''' exception through the ByRef message.
''' </summary>
Public Class FRM_LZ12_002

    '---------------------------------------------------------------------------------------
    '   Category : コンストラクタ
    '---------------------------------------------------------------------------------------
    Public Sub New()

        ' この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' Any text left here by the end of the Try block is shown in Finally, and the form's
        ' DialogResult is then set to Abort.
        Dim strMsg As String = ""
        Dim strPriName_Def As String = ""   '印刷設定ファイルの ZenkaiPrinterName
        Try
            '--------------------------------------------------------------
            'ショートカットキー（無変換＝ファンクションなし）
            '--------------------------------------------------------------
            CtlDef.SetShortcuts(Me, GcShortcut1)

            ' The five label captions come from the global gstrHIN_KBN1 to gstrHIN_KBN5 values, so
            ' each label matches the text box for that category number.
            lblHinKbnNm1.Text = gstrHIN_KBN1
            lblHinKbnNm2.Text = gstrHIN_KBN2
            lblHinKbnNm3.Text = gstrHIN_KBN3
            lblHinKbnNm4.Text = gstrHIN_KBN4
            lblHinKbnNm5.Text = gstrHIN_KBN5

            '--------------------------------------------------------------
            ' 条件表示
            '--------------------------------------------------------------
            If InitControl(strMsg) < 0 Then Exit Sub

            ' strPrinter goes to FK04_GetPrinter, and whatever it holds afterwards is the fallback
            ' selection when the saved printer name yields nothing.
            Dim strPrinter As String = ""
            Dim strWanPrinterName_Def As String = ""
            Dim strWanPrinterName As String = ""

            '--------------------------------------------------------------
            '繰越プリンタ名 優先取得（プリンタ名取得処理を統一 H18.2.6）------
            '--------------------------------------------------------------
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", strPriName_Def) = 0 And strPriName_Def <> "" Then
                ' The saved name is used only when the ini read returns 0 and the value is not
                ' empty; otherwise the default stays empty.
                strWanPrinterName_Def = Trim(strPriName_Def)
            End If


            ' The saved name passes through Com02_CheckWanPrinter first; an empty result sends
            ' selection down the fallback branch below.
            strWanPrinterName = Com02.Com02_CheckWanPrinter(strWanPrinterName_Def)
            ' Each printer name is added to the combo as both its text and its value, so a later
            ' match by name finds the same entry.
            Dim strPrinters() As String = FK04.FK04_GetPrinter(strPrinter)
            For lngL As Integer = 0 To strPrinters.Length - 1
                cboPrinter.AddList(strPrinters(lngL), strPrinters(lngL))
            Next

            '--------------------------------------------------------------
            '(Spec 共通仕様 EVK又はWINDOWSの標準プリンタ名称の取得 }
            ' （プリンタ名取得処理を統一 H18.2.6）
            '--------------------------------------------------------------

            If strWanPrinterName <> "" Then
                '視認性ある名称の時
                FK04_GetComboSelectIndex(cboPrinter, strWanPrinterName)
            Else
                '視認性ある名称では無い時
                FK04_GetComboSelectIndex(cboPrinter, strPrinter)
                ' If the fallback name matches no entry, the first printer is chosen so the combo
                ' is never left empty while it has items; with zero printers nothing is selected,
                ' and ErrCheck stops OK later.
                If cboPrinter.SelectedIndex = -1 And cboPrinter.Items.Count > 0 Then
                    cboPrinter.SelectedIndex = 0
                End If
            End If

            '--------------------------------------------------------------
            ' 初期フォーカス
            '--------------------------------------------------------------
            Me.ActiveControl = txtHinKbn1   ' 商品区分１

        Catch ex As Exception
            ' Frame 0 of a fresh stack trace is this constructor, so the message names the class
            ' and method where the exception was caught.
            Dim objStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0) ' 0:現在のメソッド　1:呼び出し元…
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                objStackFrame.GetMethod.Name
        Finally
            ' This also runs after an early Exit Sub from a failed InitControl, so that failure
            ' reaches the user and sets Abort in the same way.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "商品台帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    '*******************************************************************************
    '*
    '* サブ    　：キー押下時
    '* 機能      ：F5でOK、Escでキャンセル
    '*
    '* 入力      ：引数 なし
    '* 出力      ：引数 なし
    '*             関数 なし
    '* 備考      ：
    '*
    '*******************************************************************************
    Private Sub FRM_LZ12_002_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' When CtlDef reports the active control as dropped down, F5 and Esc are left to that
        ' control instead of acting on the form.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then
            Exit Sub
        End If

        ' While the form is disabled, the keys do nothing.
        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode

            ' Handled is set before the call so the key is not processed further; the handlers are
            ' called with Nothing because neither reads its arguments.
            Case Keys.F5                ' OKボタン動作と同じ
                e.Handled = True
                Call btnOk_Click(Nothing, Nothing)

            Case Keys.Escape
                e.Handled = True
                Call btnCancel_Click(Nothing, Nothing)

        End Select
    End Sub

    ''' <summary>
    ''' The order matters: validation must pass before m_Joken is overwritten, and the printer name
    ''' is saved only after both steps succeed, so a rejected input changes neither the conditions
    ''' nor the ini file.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        '******************************************************************************
        '*
        ' 関数名　　　：btnOk_Click
        ' 機能　　　　：OKボタン、ENTER
        ' 返り値　　　：なし
        ' 機能説明　　：OKボタン、ENTERした時の処理を行います
        ' 備考　　　　：
        ' 　　引数   　 ：
        '******************************************************************************
        '---------------------------------------------------------------------------------------
        '   Discription : 変数定義
        '---------------------------------------------------------------------------------------
        Dim strMsg As String = ""

        ' A validation failure returns -255 with an empty message because ErrCheck shows its own
        ' warning, so Finally adds no second dialog and the form stays open.
        Try

            '---------------------------------------------------------------------------------------
            '   Discription : エラーチェック
            '---------------------------------------------------------------------------------------
            If ErrCheck(strMsg) < 0 Then Exit Sub

            '---------------------------------------------------------------------------------------
            '   Discription : 設定
            '---------------------------------------------------------------------------------------
            If SetJoken(strMsg) < 0 Then Exit Sub

            '---------------------------------------------------------------------------------------
            ' プリンタ名を iniファイルに記録しておく
            '---------------------------------------------------------------------------------------
            Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", cboPrinter.SelectedItem.Text) '自PG名.ini

            '---------------------------------------------------------------------------------------
            '   Discription : 終了処理
            '---------------------------------------------------------------------------------------
            Me.DialogResult = Windows.Forms.DialogResult.OK
            ' The saved text is the selected item's display text, the same value the constructor
            ' later matches against the combo entries.
            Me.Close()

        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0) ' 0:現在のメソッド　1:呼び出し元…
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                     objStackFrame.GetMethod.Name
        Finally
            'エラーメッセージ出力
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "商品台帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Closing here leaves m_Joken and the saved printer unchanged, because only the OK path writes
    ''' them.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        '******************************************************************************
        '*
        ' 関数名　　　：btnCancel_Click
        ' 機能　　　　：キャンセルボタン
        ' 返り値　　　：なし
        ' 機能説明　　：キャンセルボタン
        ' 備考　　　　：
        '******************************************************************************

        Me.Close()

    End Sub

    ''' <summary>
    ''' Returns 0 after every control is filled; it returns -255 only if an exception interrupts the
    ''' copy, and then PO_ErrMsg holds the message.
    ''' </summary>
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer
        ' ************************************************************************************************
        '   機能     : 画面項目初期値設定
        '
        '   返り値   : 0   =Function OK
        '            : 0以下   =Function NG
        '
        ' ************************************************************************************************

        '---------------------------------------------------------------------------------------
        '   Discription : 変数定義
        '---------------------------------------------------------------------------------------
        InitControl = -255

        Try
            ' Each control here has a counterpart assignment in SetJoken, so a field added on one
            ' side must be added on the other or it will not survive an OK.
            With m_Joken
                '-----------------------------------------------------------------------------------
                'コントロールに設定
                '-----------------------------------------------------------------------------------
                txtHinKbn1.Text = .HinKbn1
                txtHinKbn2.Text = .HinKbn2
                txtHinKbn3.Text = .HinKbn3
                txtHinKbn4.Text = .HinKbn4
                txtHinKbn5.Text = .HinKbn5
                ' NskData picks one of a pair of option buttons; False selects radNskDataNasi
                ' rather than leaving both unchecked.
                If .NskData = True Then
                    radNskDataAri.Checked = True
                Else
                    radNskDataNasi.Checked = True
                End If
                chkJogai_Hassei0.Checked = .Jogai_Hassei0       '発生数量０除外
                chkJogai_EndZan0.Checked = .Jogai_EndZan0       '残高数量０除外
                chkJogai_All0.Checked = .Jogai_All0             '全て０除外

                chkSoukoKbn_Jisya.Checked = .SoukoKbn_Jisya     '自社
                chkSoukoKbn_ZaikoNotNeed.Checked = .SoukoKbn_ZaikoNotNeed     '直送等在庫管理不要
                chkSoukoKbn_Azuke.Checked = .SoukoKbn_Azuke     '預け
                chkSoukoKbn_Azukari.Checked = .SoukoKbn_Azukari     '預り

                ' Both option buttons are set from one Boolean, so exactly one of All and Only is
                ' checked.
                radZaikoYou_All.Checked = .ZaikoYou_All
                radZaikoYou_Only.Checked = Not (.ZaikoYou_All)

                '戻り値設定
                InitControl = 0
            End With
        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0) ' 0:現在のメソッド　1:呼び出し元…
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                objStackFrame.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' A validation failure returns -255 with PO_ErrMsg empty, because the warning is shown here
    ''' directly; a non-empty message means an exception.
    ''' </summary>
    Private Function ErrCheck(ByRef PO_ErrMsg As String) As Integer
        '******************************************************************************
        '*
        ' 関数名　　　：ErrCheck()
        ' 機能　　　　：件数等のエラーチェック
        ' 返り値　　　：0(条件エラー無し) / 0以下(条件エラー有り)
        ' 機能説明　　：件数等のエラーチェックを行う
        ' 備考　　　　：
        ' 　　引数   　 ：
        '******************************************************************************

        '---------------------------------------------------------------------------------------
        '   Discription : 変数定義
        '---------------------------------------------------------------------------------------
        ErrCheck = -255

        ' The message is cleared first so a failed check never leaves stale text for the caller's
        ' Finally to show.
        Try
            PO_ErrMsg = ""

            '---------------------------------------------------------------------------------------
            '   Discription : 倉庫区分
            '---------------------------------------------------------------------------------------

            If (chkSoukoKbn_Jisya.Checked = False And chkSoukoKbn_ZaikoNotNeed.Checked = False AndAlso chkSoukoKbn_Azuke.Checked = False) And chkSoukoKbn_Azukari.Checked = False Then
                ' Example: all four warehouse category boxes unchecked makes every term True, so
                ' focus moves to the first box and the function exits with -255; checking any
                ' single box makes the whole condition False. The mix of And and AndAlso gives the
                ' same result here because every operand is a Boolean.
                Me.ActiveControl = chkSoukoKbn_Jisya
                MessageBox.Show("倉庫区分は１つ以上チェックを付けてください", "商品台帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            End If


            '---------------------------------------------------------------------------------------
            '   Discription : プリンター
            '---------------------------------------------------------------------------------------
            If Trim(cboPrinter.Text) = "" Then
                ' Only the combo's text is checked, and blank or whitespace-only text fails
                ' through Trim.
                Me.ActiveControl = cboPrinter
                MessageBox.Show("プリンタを選択してください", "商品台帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            End If

            '戻り値設定
            ErrCheck = 0
        Catch ex As Exception
            ' Frame 0 names ErrCheck itself in the message returned to btnOk_Click.
            Dim objStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0) ' 0:現在のメソッド　1:呼び出し元…
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objStackFrame.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Copies the controls into m_Joken field by field, mirroring InitControl; 0 means every field
    ''' was written.
    ''' </summary>
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer
        ' ************************************************************************************************
        '   機能     : 条件設定
        '
        '   返り値   : 0   =Function OK
        '            : 0以下   =Function NG
        '
        ' ************************************************************************************************

        '---------------------------------------------------------------------------------------
        '   Discription : 変数定義
        '---------------------------------------------------------------------------------------
        SetJoken = -255

        ' An exception partway through can leave m_Joken partly updated, because fields are
        ' assigned one at a time with no rollback.
        Try
            With m_Joken

                .HinKbn1 = txtHinKbn1.Text
                .HinKbn2 = txtHinKbn2.Text
                .HinKbn3 = txtHinKbn3.Text
                .HinKbn4 = txtHinKbn4.Text
                .HinKbn5 = txtHinKbn5.Text

                ' Only radNskDataAri is read, since Nasi is its complement: Ari checked stores
                ' True and Nasi checked stores False.
                .NskData = radNskDataAri.Checked
                .Jogai_Hassei0 = chkJogai_Hassei0.Checked       '発生数量０除外 
                .Jogai_EndZan0 = chkJogai_EndZan0.Checked       '残高数量０除外 
                .Jogai_All0 = chkJogai_All0.Checked             '全て０除外

                .SoukoKbn_Jisya = chkSoukoKbn_Jisya.Checked     '自社
                .SoukoKbn_ZaikoNotNeed = chkSoukoKbn_ZaikoNotNeed.Checked     '直送等在庫管理不要
                .SoukoKbn_Azuke = chkSoukoKbn_Azuke.Checked     '預け
                .SoukoKbn_Azukari = chkSoukoKbn_Azukari.Checked     '預り

                ' Storing only the All button is enough because InitControl rebuilds the Only
                ' button as its negation.
                .ZaikoYou_All = radZaikoYou_All.Checked

                '戻り値設定
                SetJoken = 0
            End With
        Catch ex As Exception
            ' The message names SetJoken, and btnOk_Click then skips saving the printer and keeps
            ' the form open.
            Dim objStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0) ' 0:現在のメソッド　1:呼び出し元…
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                objStackFrame.GetMethod.Name
        End Try

    End Function


End Class
