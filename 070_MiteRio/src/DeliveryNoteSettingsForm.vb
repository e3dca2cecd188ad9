''' <summary>
''' Dialog that edits the delivery-note print conditions held in the shared
''' DeliveryDocumentPrinter.m_Joken, and the five printers remembered in the program's ini file. The
''' constructor copies m_Joken into the controls (InitControl), fills each printer combo and selects
''' the remembered printer (InitPrinter), then collapses grpJoken1. OK or F5 runs ErrCheck, writes
''' the controls back into m_Joken (SetJoken), saves each selected printer name and calls
''' DeliveryDocumentPrinter.WriteUnyo_Kyoyu before closing with DialogResult.OK. Cancel or Escape
''' closes without touching m_Joken. The helper functions return 0 on success and -255 on an
''' exception, handing the message back ByRef so the caller's Finally block can show it.
''' </summary>
Public Class DeliveryNoteSettingsForm

    ''' <summary>
    ''' Full designer height of grpJoken1, captured before the first collapse. DispJoken1 uses it
    ''' both to restore the group and to work out how far the controls below it move.
    ''' </summary>
    Private m_Height_Joken1 As Integer
    ''' <summary>
    ''' Starts False, so the constructor's DispJoken1 call collapses the group. It must match the
    ''' on-screen layout, because DispJoken1 shifts controls relative to where they currently are.
    ''' </summary>
    Private m_IsDispJoken1 As Boolean = False           '共有条件部の表示状態

    Public Sub New()

        ' この呼び出しはデザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim PwErrMsg As String = ""

        ' Each step reports failure through PwErrMsg. Exit Try skips the remaining steps, and the
        ' Finally block shows the message.
        Try
            'ショートカット
            Call CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            'コントロールの初期化
            If Me.InitControl(PwErrMsg) < 0 Then
                Exit Try
            End If

            If Me.InitPrinter(PwErrMsg) < 0 Then
                Exit Try
            End If

            ' Must be read before DispJoken1 runs, because collapsing sets grpJoken1.Height to 20
            ' and the full height would be lost.
            Me.m_Height_Joken1 = Me.grpJoken1.Height
            '共有項目の表示状態
            Call Me.DispJoken1(Me.m_IsDispJoken1)

            Me.ActiveControl = Me.chkSortTokskCd
            Exit Try

        Catch ex As Exception
            ' Frame 0 is the current method, so the message ends with this form's type name and
            ' the method name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PwErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If PwErrMsg <> "" Then
                MessageBox.Show(PwErrMsg, "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort is left in DialogResult to mark that initialization failed, although the
                ' form object itself is still constructed.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    Private Sub FRM_DL10_002_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' While CtlDef reports the active control as dropped down, F5 and Escape are left to that
        ' control instead of saving or closing the form.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then
            Exit Sub
        End If

        If Me.Enabled = False Then
            Exit Sub
        End If

        Select Case e.KeyCode
            Case Keys.F5
                e.Handled = True
                ' Passing Nothing works because neither click handler reads its arguments.
                Call Me.btnOk_Click(Nothing, Nothing)
            Case Keys.Escape
                e.Handled = True
                Call Me.btnCancel_Click(Nothing, Nothing)
        End Select
    End Sub

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim PwErrMsg As String = ""

        Try
            FK01.FK01_WriteOpeLog("設定", "詳細設定の保存")

            'エラーチェック
            If Me.ErrCheck(PwErrMsg) < 0 Then
                Exit Try
            End If

            '印刷条件の設定
            If Me.SetJoken(PwErrMsg) < 0 Then
                Exit Try
            End If

            'プリンタを記録
            If Me.cboPrinter_Nouhin.SelectedItem IsNot Nothing Then Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), DeliveryDocumentPrinter.m_iniKeyPrinterNm(0), Me.cboPrinter_Nouhin.SelectedItem.Text)
            If Me.cboPrinter_NouhinHikae.SelectedItem IsNot Nothing Then Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), DeliveryDocumentPrinter.m_iniKeyPrinterNm(1), Me.cboPrinter_NouhinHikae.SelectedItem.Text)
            If Me.cboPrinter_Syukka.SelectedItem IsNot Nothing Then Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), DeliveryDocumentPrinter.m_iniKeyPrinterNm(2), Me.cboPrinter_Syukka.SelectedItem.Text)
            If Me.cboPrinter_Juryo.SelectedItem IsNot Nothing Then Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), DeliveryDocumentPrinter.m_iniKeyPrinterNm(3), Me.cboPrinter_Juryo.SelectedItem.Text)
            If Me.cboPrinter_Chumon.SelectedItem IsNot Nothing Then Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), DeliveryDocumentPrinter.m_iniKeyPrinterNm(4), Me.cboPrinter_Chumon.SelectedItem.Text)

            Call DeliveryDocumentPrinter.WriteUnyo_Kyoyu()

            ' Reached only when every earlier step succeeded. On failure the form stays open, and
            ' the message is shown in Finally.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

            Exit Try

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PwErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If PwErrMsg <> "" Then
                MessageBox.Show(PwErrMsg, "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closes without calling SetJoken or writing the ini file, so the settings stay as they
        ' were when the form opened.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clears PO_ErrMsg and returns 0, so btnOk_Click always goes on to SetJoken. A negative return
    ''' with a message would stop the save before m_Joken or the ini file changes.
    ''' </summary>
    Private Function ErrCheck(ByRef PO_ErrMsg As String) As Integer
        Dim PwRtn As Integer = -255

        Try

            'メッセージの初期化
            PO_ErrMsg = ""

            PwRtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        End Try
        Return PwRtn
    End Function

    Private Function InitPrinter(ByRef PO_ErrMsg As String) As Integer
        ' -255 stays the result unless the Try body runs to its end, so any exception yields a
        ' negative return along with a message.
        Dim PwRtn As Integer = -255
        Dim PwIniInfo As String = ""

        Try
            For I As Integer = 0 To 4
                Dim PwCboPrinter As Ctl_GcColorCombo
                Select Case I
                    Case 0
                        PwCboPrinter = Me.cboPrinter_Nouhin
                    Case 1
                        PwCboPrinter = Me.cboPrinter_NouhinHikae
                    Case 2
                        PwCboPrinter = Me.cboPrinter_Syukka
                    Case 3
                        PwCboPrinter = Me.cboPrinter_Juryo
                    Case Else
                        PwCboPrinter = Me.cboPrinter_Chumon
                End Select

                Dim PwIni As String = ""
                Dim ProcName As String = ""
                ' A stored name is used only when the read returns 0 and gives a non-empty value;
                ' otherwise PwIni stays empty.
                If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), DeliveryDocumentPrinter.m_iniKeyPrinterNm(I), PwIniInfo) = 0 And PwIniInfo <> "" Then
                    PwIni = Trim(PwIniInfo)
                End If
                Dim pwDefWanPrinter As String = PwIni

                ' The trimmed stored name passes through Com02_CheckWanPrinter, and whether the
                ' result is empty decides which selection branch runs below.
                Dim pwWanPrinter As String = Com02.Com02_CheckWanPrinter(pwDefWanPrinter, "", False)

                Dim PrinterName() As String = Nothing
                PrinterName = FK04.FK04_GetPrinter(ProcName)

                ' Every name returned by FK04_GetPrinter is added, with the same text used for
                ' both display and value.
                For j As Integer = 0 To PrinterName.Length - 1
                    PwCboPrinter.AddList(PrinterName(j), PrinterName(j))
                Next

                ' A non-empty result selects that printer. Otherwise selection uses ProcName, and
                ' if nothing was selected the first item is taken, so a combo that has entries
                ' never starts unselected.
                If pwWanPrinter <> "" Then
                    '規定のプリンタを選択
                    Call FK04.FK04_GetComboSelectIndex(PwCboPrinter, pwWanPrinter, True, 0, 1)
                Else
                    '規定のプリンタを選択
                    Call FK04.FK04_GetComboSelectIndex(PwCboPrinter, ProcName, True, 0, 1)

                    '項目を一つ選択
                    If PwCboPrinter.SelectedIndex = -1 And PwCboPrinter.Items.Count > 0 Then
                        PwCboPrinter.SelectedIndex = 0
                    End If
                End If
            Next
            PwRtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        End Try
        Return PwRtn
    End Function

    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer
        Dim PwRtn As Integer = -255

        Try
            '項目初期値の設定
            With DeliveryDocumentPrinter.m_Joken
                ' Any value other than Zero or Space, including Nasi, checks the Nasi radio, so
                ' exactly one radio of each trio starts checked.
                Select Case .SurInjiDecZero
                    Case DeliveryDocumentPrinter.enmInjiDecimalZero.Zero
                        Me.radSurDecInjiZero.Checked = True
                    Case DeliveryDocumentPrinter.enmInjiDecimalZero.Space
                        Me.radSurDecInjiSpace.Checked = True
                    Case Else
                        Me.radSurDecInjiNasi.Checked = True
                End Select

                Select Case .TankaInjiDecZero
                    Case DeliveryDocumentPrinter.enmInjiDecimalZero.Zero
                        Me.radTankaDecInjiZero.Checked = True
                    Case DeliveryDocumentPrinter.enmInjiDecimalZero.Space
                        Me.radTankaDecInjiSpace.Checked = True
                    Case Else
                        Me.radTankaDecInjiNasi.Checked = True
                End Select

                Me.chkInji_Tanka.Checked = .Inji_Tanka
                Me.chkInji_Kihon.Checked = .Inji_Kihon

                Me.chkWrNouhinSei.Checked = .WrNouhinSei
                Me.chkWrNouhinHikae.Checked = .WrNouhinHikae
                Me._webReportShippingOrderCheck.Checked = .WrShippingEnabled
                Me.chkWrJuryo.Checked = .WrJuryo
                Me.chkWrNouhinSei_Sd.Checked = .WrNouhinSei_Sd
                Me.chkWrNouhinHikae_Sd.Checked = .WrNouhinHikae_Sd
                Me._instantWebReportShippingOrderCheck.Checked = .WrShippingSd
                Me.chkWrJuryo_Sd.Checked = .WrJuryo_Sd

                Me.chkSortTokskCd.Checked = .SortTokskCd
                Me.chkSokudenPreviewOn.Checked = .SokudenPreviewOn

                ' The web-report checkboxes are shown only when the option is Ari. Hidden boxes
                ' keep the values loaded above, and SetJoken writes those values back unchanged.
                If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                    Me.lblWebReport.Visible = True
                    Me.chkWrNouhinSei.Visible = True
                    Me.chkWrNouhinHikae.Visible = True
                    Me._webReportShippingOrderCheck.Visible = True
                    Me.chkWrJuryo.Visible = True
                    Me.lblWebReport_Sd.Visible = True
                    Me.chkWrNouhinSei_Sd.Visible = True
                    Me.chkWrNouhinHikae_Sd.Visible = True
                    Me._instantWebReportShippingOrderCheck.Visible = True
                    Me.chkWrJuryo_Sd.Visible = True
                Else
                    Me.lblWebReport.Visible = False
                    Me.chkWrNouhinSei.Visible = False
                    Me.chkWrNouhinHikae.Visible = False
                    Me._webReportShippingOrderCheck.Visible = False
                    Me.chkWrJuryo.Visible = False
                    Me.lblWebReport_Sd.Visible = False
                    Me.chkWrNouhinSei_Sd.Visible = False
                    Me.chkWrNouhinHikae_Sd.Visible = False
                    Me._instantWebReportShippingOrderCheck.Visible = False
                    Me.chkWrJuryo_Sd.Visible = False
                End If
            End With

            PwRtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        End Try
        Return PwRtn
    End Function

    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer
        Dim PwRtn As Integer = -255

        Try
            With DeliveryDocumentPrinter.m_Joken
                ' Select Case True takes the first checked radio, testing Zero and then Space.
                ' Anything else, including no radio checked, stores Nasi.
                Select Case True
                    Case Me.radSurDecInjiZero.Checked
                        .SurInjiDecZero = DeliveryDocumentPrinter.enmInjiDecimalZero.Zero
                    Case Me.radSurDecInjiSpace.Checked
                        .SurInjiDecZero = DeliveryDocumentPrinter.enmInjiDecimalZero.Space
                    Case Else
                        .SurInjiDecZero = DeliveryDocumentPrinter.enmInjiDecimalZero.Nasi
                End Select

                Select Case True
                    Case Me.radTankaDecInjiZero.Checked
                        .TankaInjiDecZero = DeliveryDocumentPrinter.enmInjiDecimalZero.Zero
                    Case Me.radTankaDecInjiSpace.Checked
                        .TankaInjiDecZero = DeliveryDocumentPrinter.enmInjiDecimalZero.Space
                    Case Else
                        .TankaInjiDecZero = DeliveryDocumentPrinter.enmInjiDecimalZero.Nasi
                End Select

                .Inji_Tanka = Me.chkInji_Tanka.Checked
                .Inji_Kihon = Me.chkInji_Kihon.Checked
                ' Hidden web-report boxes are written as well, which carries their loaded values
                ' through unchanged.
                .WrNouhinSei = Me.chkWrNouhinSei.Checked
                .WrNouhinHikae = Me.chkWrNouhinHikae.Checked
                .WrShippingEnabled = Me._webReportShippingOrderCheck.Checked
                .WrJuryo = Me.chkWrJuryo.Checked
                .WrNouhinSei_Sd = Me.chkWrNouhinSei_Sd.Checked
                .WrNouhinHikae_Sd = Me.chkWrNouhinHikae_Sd.Checked
                .WrShippingSd = Me._instantWebReportShippingOrderCheck.Checked
                .WrJuryo_Sd = Me.chkWrJuryo_Sd.Checked
                .SortTokskCd = Me.chkSortTokskCd.Checked
                .SokudenPreviewOn = Me.chkSokudenPreviewOn.Checked
            End With

            PwRtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        End Try
        Return PwRtn
    End Function

    Private Sub btnKyouyu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _toggleConditionsButton.Click
        ' Always passes the opposite of the current state, which is what DispJoken1 relies on.
        Call Me.DispJoken1(Not Me.m_IsDispJoken1)
    End Sub

    ''' <summary>
    ''' Expects PI_IsDisp to be the opposite of the current state. Positions are shifted relative to
    ''' where they are now, so the same value passed twice would move grpJoken3, grpJoken4 and
    ''' Panel1 twice.
    ''' </summary>
    Private Sub DispJoken1(ByVal PI_IsDisp As Boolean)
        ' The collapsed height is 20, so the form and the controls below move by the difference.
        ' For example, a 150-pixel group gives an offset of 130: the form shrinks by 130 when
        ' hiding and grows by 130 when showing.
        Dim PwOffSetY As Integer = Me.m_Height_Joken1 - 20

        If PI_IsDisp Then
            Me.grpJoken1.Height = Me.m_Height_Joken1
            Me._toggleConditionsButton.Text = "非表示"
            Me.Height += PwOffSetY

            ' Only grpJoken3, grpJoken4 and Panel1 are moved, so these are the controls that sit
            ' below grpJoken1 and follow its height.
            Me.grpJoken3.Location = New Point(Me.grpJoken3.Location.X, Me.grpJoken3.Location.Y + PwOffSetY)
            Me.grpJoken4.Location = New Point(Me.grpJoken4.Location.X, Me.grpJoken4.Location.Y + PwOffSetY)
            Me.Panel1.Location = New Point(Me.Panel1.Location.X, Me.Panel1.Location.Y + PwOffSetY)

            Me.m_IsDispJoken1 = True
        Else
            Me.grpJoken1.Height = 20
            Me._toggleConditionsButton.Text = "表示"
            Me.Height -= PwOffSetY

            Me.grpJoken3.Location = New Point(Me.grpJoken3.Location.X, Me.grpJoken3.Location.Y - PwOffSetY)
            Me.grpJoken4.Location = New Point(Me.grpJoken4.Location.X, Me.grpJoken4.Location.Y - PwOffSetY)
            Me.Panel1.Location = New Point(Me.Panel1.Location.X, Me.Panel1.Location.Y - PwOffSetY)

            Me.m_IsDispJoken1 = False
        End If
    End Sub
End Class
