''' <summary>
''' Edits the shared condition object MDL_LU20_Main.m_Joken and picks the output printer before the
''' report runs. The constructor uses InitControl to copy m_Joken into the controls. It then fills
''' the printer combo and preselects the printer saved in the ini file. When OK passes its checks,
''' SetJoken writes the controls back into m_Joken, the chosen printer is saved to the same ini key,
''' and the form closes with DialogResult.OK. Each method turns an exception into a message box. A
''' failure in the constructor also sets DialogResult.Abort so the caller can tell.
''' </summary>
Public Class FRM_LU20_002
    'iniファイルに全角時のプリンタを保存しておく

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。


        Dim ErrMsg As String = ""  'エラーメッセージ
        ' Receives the ini printer name and stays empty when the key is absent or the read fails.
        Dim GamenPrinter As String = ""
        Try
            'ショートカットキー設定
            CtlDef.SetShortcuts(Me, Me.GcShortcut1, Nothing, True)

            lblTokskKbnNm1.Text = FK01.gstrTOKSK_KBN1
            lblTokskKbnNm2.Text = FK01.gstrTOKSK_KBN2
            lblTokskKbnNm3.Text = FK01.gstrTOKSK_KBN3
            lblTokskKbnNm4.Text = FK01.gstrTOKSK_KBN4
            lblTokskKbnNm5.Text = FK01.gstrTOKSK_KBN5

            '画面初期処理（項目位置、初期値等）
            If InitControl(ErrMsg) < 0 Then
                ' Exit Sub inside Try still runs Finally, so the error text InitControl put in
                ' ErrMsg is shown and the form is marked Abort.
                Exit Sub
            End If

            '全画面から渡されないプリンタ名をiniから取得
            Dim outPrinterList() As String
            Dim lpPrinterName As String = "" 'プリンタ名
            Dim Ini_Printer As String = ""
            ' The section is the form name with "002" replaced by "001", so FRM_LU20_002 reads
            ' section FRM_LU20_001. The value is used only when Com05_IniGet returns 0 and the
            ' value is non-empty.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", GamenPrinter) = 0 And Not GamenPrinter = "" Then
                Ini_Printer = Trim(GamenPrinter)
            End If
            'フォーム選択したプリンタ名
            Dim SelectPrinter As String = ""
            ' An empty result sends the selection below to the fallback branch.
            SelectPrinter = Com02.Com02_CheckWanPrinter(Ini_Printer, "", False)

            'プリンタリストを取得
            outPrinterList = FK04.FK04_GetPrinter(lpPrinterName)

            Dim IntCnt As Integer
            For IntCnt = 0 To outPrinterList.Length - 1
                ' Each printer name is added as both the display text and the value.
                cboPrinter.AddList(outPrinterList(IntCnt), outPrinterList(IntCnt))
            Next

            If SelectPrinter <> "" Then
                ' The ini printer is preferred. Otherwise lpPrinterName, the variable passed to
                ' FK04_GetPrinter, is tried. Only in that branch does an unmatched list fall back
                ' to its first entry.
                FK04.FK04_GetComboSelectIndex(cboPrinter, SelectPrinter, True, 0, 1)
            Else
                FK04.FK04_GetComboSelectIndex(cboPrinter, lpPrinterName, True, 0, 1)
                If cboPrinter.SelectedIndex = -1 And cboPrinter.Items.Count > 0 Then
                    cboPrinter.SelectedIndex = 0
                End If
            End If

            Me.ActiveControl = txtSimeYmdFr

        Catch ex As Exception
            ' GetFrame(0) is the frame of the running method, so the message names this class and
            ' the method.
            Dim st As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace()).GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                st.GetMethod.ReflectedType.ToString & vbCrLf & _
                st.GetMethod.Name
        Finally
            If Not ErrMsg = "" Then
                MessageBox.Show(ErrMsg, "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort tells the code that opened the form that it could not be set up.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If

        End Try
    End Sub

    Private Sub FRM_LU20_002_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Keys are ignored while a custom dropdown is open, so Escape or F5 reach the dropdown
        ' instead of closing the form.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub
        If Not Me.Enabled Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                ' Escape and F5 call the button handlers directly, with Nothing as sender and
                ' event args.
                btnCancel_Click(Nothing, Nothing)
            Case Keys.F5
                e.Handled = True
                btnOk_Click(Nothing, Nothing)
        End Select
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim ErrMsg As String = ""  'エラーメッセージ

        Try

            If Trim(txtSimeYmdFr.Text) <> "" And Trim(txtSimeYmdTo.Text) <> "" Then
                ' This is a text comparison. It matches date order only when both values have the
                ' same format and length.
                If txtSimeYmdFr.Text > txtSimeYmdTo.Text Then
                    Me.ActiveControl = txtSimeYmdFr
                    MessageBox.Show("請求締日の範囲指定が不正です", "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            End If

            If Trim(cboPrinter.Text) = "" Then
                Me.ActiveControl = cboPrinter
                MessageBox.Show("プリンタを選択してください", "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            'パラメータ設定
            If SetJoken(ErrMsg) < 0 Then
                ' A failing SetJoken leaves its text in ErrMsg for Finally. The form stays open
                ' and the printer is not saved.
                Exit Sub
            End If

            ' Writes the same section and key the constructor reads, so the next opening
            ' preselects this printer.
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", cboPrinter.SelectedItem.Text)

            ' The ini and m_Joken are already updated here, so the caller can act on OK right
            ' away.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()


        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace()).GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                st.GetMethod.ReflectedType.ToString & vbCrLf & _
                st.GetMethod.Name
        Finally
            If Not ErrMsg = "" Then
                MessageBox.Show(ErrMsg, "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closes without calling SetJoken, so m_Joken keeps the values it had when the form
        ' opened.
        Me.Close()
    End Sub

    '
    ' 機能  :画面項目を初期表示する
    '
    ' 返り値 :  0 : 正常終了
    '          -1 : エラー
    '
    ' 機能説明  :画面項目初期表示を行う
    '
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 if an exception occurs, which makes the caller's "< 0" check fail.
        Dim RtnAns As Integer = -255

        Try

            With MDL_LU20_Main.m_Joken

                grpToksk.Text = "請求先の設定"
                lblTanCd_Title.Text = "請求先の担当者"

                txtSimeYmdFr.Text = .SimeYmdFr
                txtSimeYmdTo.Text = .SimeYmdTo
                txtTokskBnrCd.Text = .TokBnrCd
                txtTokskBnrCd.CdCheck()
                txtTanCd.Text = .TokTanCd
                txtTanCd.CdCheck()
                txtTokskKbn1.Text = .TokskKbn1
                txtTokskKbn2.Text = .TokskKbn2
                txtTokskKbn3.Text = .TokskKbn3
                txtTokskKbn4.Text = .TokskKbn4
                txtTokskKbn5.Text = .TokskKbn5
                chkJogai_All0.Checked = .Jogai_All0
            End With

            RtnAns = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace()).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                st.GetMethod.ReflectedType.ToString & vbCrLf & _
                st.GetMethod.Name

        Finally


        End Try

        Return RtnAns

    End Function

    ''' <summary>
    ''' 画面入力からパラメータへの変換
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer

        ' -255 survives only when an exception skips the assignment of 0. On that path m_Joken may
        ' be partly updated.
        Dim RtnAns As Integer = -255

        Try

            With MDL_LU20_Main.m_Joken

                '請求締日

                .SimeYmdFr = txtSimeYmdFr.Text.Trim
                ' The closing dates are trimmed before storing. The codes and categories below are
                ' stored as typed.
                .SimeYmdTo = txtSimeYmdTo.Text.Trim
                '請求先分類
                .TokBnrCd = txtTokskBnrCd.Text
                '担当者
                .TokTanCd = txtTanCd.Text

                .TokskKbn1 = txtTokskKbn1.Text
                .TokskKbn2 = txtTokskKbn2.Text
                .TokskKbn3 = txtTokskKbn3.Text
                .TokskKbn4 = txtTokskKbn4.Text
                .TokskKbn5 = txtTokskKbn5.Text

                .Jogai_All0 = chkJogai_All0.Checked

            End With

            RtnAns = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace()).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                st.GetMethod.ReflectedType.ToString & vbCrLf & _
                st.GetMethod.Name

        Finally

        End Try

        Return RtnAns

    End Function

    Private Sub txtSimeYmdFr_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSimeYmdFr.Validated
        ' Pulls To up to From. For example, From "0320" with To "0310" sets To to "0320". An empty
        ' To compares lower than any non-empty From, so it is filled too.
        If txtSimeYmdTo.Text < txtSimeYmdFr.Text Then
            txtSimeYmdTo.Text = txtSimeYmdFr.Text
        End If
    End Sub

End Class
