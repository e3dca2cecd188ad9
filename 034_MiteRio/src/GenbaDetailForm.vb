''' <summary>
''' Dialog that suggests a new site code for the customer code shown in lblTokskCd and lets the user
''' accept it only after checking that the code is not already registered. Load fills the code from
''' m_clsGenba.GetNewGenbaNo and disables OK. Pressing Enter in the code box zero-pads numeric
''' input, loads search conditions into the shared m_clsGenba.m_Joken and calls GetGenba. OK is
''' enabled only when that returns 15. OK, or F5 while OK is enabled, closes with DialogResult.OK,
''' while Escape and Cancel close without setting it.
''' </summary>
Public Class GenbaDetailForm

    ''' <summary>
    ''' 画面ロード
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub GenbaDetailForm_Load(sender As Object, e As EventArgs) Handles Me.Load

        '現場コード取得
        txtNewGenbaCd.Text = m_clsGenba.GetNewGenbaNo(lblTokskCd.Text)
        lblSetumei.Text = ""

        ' Starts disabled so the suggested or typed code must pass the Enter check before the
        ' dialog can return OK.
        btnOk.Enabled = False
    End Sub


    ''' <summary>
    ''' 現場コードKeyDown処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtNewGenbaCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtNewGenbaCd.KeyDown
        Dim strMsg As String = ""
        Dim alGenba As New List(Of CLS_M33_Genba.gtypGenba)
        Try

            Select Case e.KeyCode
                Case Keys.Enter
                    e.Handled = True

                    '文字の場合は以下処理しない
                    Try
                        ' NumberStyles.None accepts digits only, so signs, separators or letters
                        ' throw. The empty Catch then leaves the text as typed.
                        Integer.Parse(txtNewGenbaCd.Text.Trim, System.Globalization.NumberStyles.None)
                        ' Only digit input reaches this line. For example "42" becomes "000042".
                        txtNewGenbaCd.Text = txtNewGenbaCd.Text.PadLeft(6, "0"c)
                    Catch ex As Exception
                    End Try

                    '検索条件を設定する
                    m_clsGenba.m_Joken.Initialize()             '検索条件初期化
                    ' All matches every usage category, so a code counts as taken whatever its
                    ' SiyoKbn.
                    m_clsGenba.m_Joken.SiyoKbn = MstDef.defFindSiyoKbn.All
                    m_clsGenba.m_Joken.TokskCd = lblTokskCd.Text
                    m_clsGenba.m_Joken.Cd1 = txtNewGenbaCd.Text
                    m_clsGenba.m_Joken.Cd2 = txtNewGenbaCd.Text

                    '検索実行
                    Select Case m_clsGenba.GetGenba(alGenba, strMsg)
                        ' Any return code other than 15 or 0 leaves the label and OK state from
                        ' the previous check unchanged.
                        Case 15
                            'データ無い場合
                            lblSetumei.Text = ""
                            btnOk.Enabled = True
                            Me.ActiveControl = btnOk
                        Case 0
                            lblSetumei.Text = "この現場コードは既に登録されています。"
                            btnOk.Enabled = False
                    End Select

            End Select

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ' Frame 0 is this handler, so the message names this form's type and method.
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            ' Runs in Finally, so it shows both messages returned by GetGenba and caught
            ' exceptions.
            If strMsg = "" Then
            Else
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub GenbaDetailForm_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                '閉じる
                e.Handled = True
                Me.Close()
            Case Keys.F5
                e.Handled = True
                ' The Enabled check stops the F5 shortcut from bypassing the duplicate check.
                If btnOk.Enabled Then Call btnOk_Click(Nothing, Nothing)
        End Select
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        ' DialogResult is not set here, so the caller cannot read this close as OK.
        Me.Close()

    End Sub


End Class
