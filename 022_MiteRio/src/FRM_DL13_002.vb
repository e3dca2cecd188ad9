''' <summary>
''' A settings dialog for printing: it shows the m_Joken decimal-zero print option as three radio
''' buttons, fills two printer combo boxes, and on OK writes both back. The constructor runs
''' InitControl, then InitPrinter, records the designer height of grpJoken1 and then calls
''' DispJoken1(False) to collapse that group. Printer choices are read and written under the ini
''' section named by this form's name with "002" replaced by "001", so InitPrinter and btnOk_Click
''' must keep using the same section and keys. Each helper returns 0 on success and -255 with a
''' message on an exception; callers show that message.
''' </summary>
Public Class FRM_DL13_002

    '共有設定

    Private m_Height_Joken1 As Integer
    '  Display
    Private m_IsDispJoken1 As Boolean = False

    ''' <summary>
    ''' If either init function returns a negative value, Exit Sub still runs Finally, where the
    ''' filled message is shown and DialogResult is set to Abort.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Dim strErrMsg As String = ""

        Try

            Call CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)


            If InitControl(strErrMsg) < 0 Then
                Exit Sub
            End If

            If InitPrinter(strErrMsg) < 0 Then
                Exit Sub
            End If

            '表示位置
            m_Height_Joken1 = grpJoken1.Height

            '共有設定
            Call DispJoken1(m_IsDispJoken1)

            Me.ActiveControl = cboPrinter

        Catch ex As Exception
            Dim stkTrace As New StackTrace(0)
            ' Frame 0 of a StackTrace built here is this method, not the frame that threw, so the
            ' message names the constructor.
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stkTrace.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & stkTrace.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "引取書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    Private Sub FRM_DL13_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' While a custom dropdown is open, Esc and F5 are left to that control, so Esc closes the
        ' list instead of the dialog.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub
        If Me.Enabled = False Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                '１．キャンセル
                btnCancel_Click(Nothing, Nothing)
                '終了
                Exit Sub
            ' F5 runs the same path as the OK button, including its logging and error display.
            Case Keys.F5
                e.Handled = True
                '２．登録（ファンクション）
                btnOk_Click(Nothing, Nothing)
                '終了
                Exit Sub
        End Select

    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim strErrMsg As String = ""

        Try
            ' The log entry is written before SetJoken, so an attempt that later fails is still
            ' logged.
            FK01.FK01_WriteOpeLog("設定", "詳細設定の保存")

            ' On failure, Exit Sub skips every save, and Finally shows the message while the
            ' dialog stays open.
            If SetJoken(strErrMsg) < 0 Then Exit Sub

            'プリンター保存
            '下位Form
            If cboPrinter.SelectedItem IsNot Nothing Then
                ' For example, FRM_DL13_002 gives section FRM_DL13_001. If nothing is selected,
                ' the key is not written and its earlier value stays.
                Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath,
                                             Replace(Me.Name, "002", "001"),
                                             m_iniKeyPrinterNm(0),
                                             cboPrinter.SelectedItem.Text)
            End If
            'HK用
            If cboPrinter_HK.SelectedItem IsNot Nothing Then
                Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath,
                                             Replace(Me.Name, "002", "001"),
                                             m_iniKeyPrinterNm(1),
                                             cboPrinter_HK.SelectedItem.Text)
            End If

            '既存Ver踏襲
            Call WriteUnyo_Kyoyu()


            ' DialogResult is set to OK only after m_Joken and the selected printer keys are written.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            ' This runs only if every save above succeeded; an exception leaves the form open with
            ' a warning.
            Me.Close()

        Catch ex As Exception
            Dim stkTrace As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stkTrace.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & stkTrace.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "引取書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' DialogResult is not set here and SetJoken is not called, so m_Joken keeps the values it
        ' had on entry.
        Me.Close()
    End Sub

    ''' <summary>
    ''' エラーチェック
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ErrCheck(ByRef PO_ErrMsg As String) As Integer
        ' -255 stays the result only when the Try body throws; otherwise the message is cleared
        ' and 0 is returned.
        Dim Ret As Integer = -255
        Try
            PO_ErrMsg = ""

            Ret = 0
        Catch ex As Exception
            Dim stkTrace As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stkTrace.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & stkTrace.GetFrame(0).GetMethod().Name
        End Try

        Return Ret
    End Function

    ''' <summary>
    ''' Pass 0 fills cboPrinter using key m_iniKeyPrinterNm(0), and pass 1 fills cboPrinter_HK using
    ''' key m_iniKeyPrinterNm(1).
    ''' </summary>
    Private Function InitPrinter(ByRef PO_ErrMsg As String) As Integer

        Dim Ret As Integer = -255
        Dim strValue As String = ""
        Try

            Dim cboTarget As Ctl_GcColorCombo
            For i As Integer = 0 To 1

                If i = 0 Then
                    cboTarget = cboPrinter
                Else
                    cboTarget = cboPrinter_HK
                End If

                '前回起動時にユーザーが選択したプリンタ
                Dim str_Selected_Prn As String = ""
                'プリンタフルネーム（例：「OneNote for Windows 10」）
                Dim str_Prn_FullName As String = ""

                ' A saved name is used only when the ini read returns 0 and gives a non-empty
                ' value; it is trimmed before use.
                If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), m_iniKeyPrinterNm(i), strValue) = 0 And strValue <> "" Then
                    str_Selected_Prn = Trim(strValue)
                End If

                'Bizhubの例外変換
                Dim strPrinter As String = ""
                Dim boolExec As Boolean = False
                ' The name returned here, not str_Selected_Prn, is what gets matched against the
                ' combo list.
                Dim str_Selected_Prn_WAN As String = Com02.Com02_CheckWanPrinter(str_Selected_Prn, strPrinter, boolExec)

                'プリンター取得
                Dim Printers() As String = FK04.FK04_GetPrinter(str_Prn_FullName)
                For p As Integer = 0 To Printers.Length - 1
                    ' Each printer name serves as both the display text and the value of its item.
                    cboTarget.AddList(Printers(p), Printers(p))
                Next

                ' An empty name means no usable saved choice, so the combo falls back to the name
                ' in str_Prn_FullName.
                If str_Selected_Prn_WAN <> "" Then
                    'ユーザーが前回選択したプリンタを選択
                    Call FK04.FK04_GetComboSelectIndex(cboTarget,
                                                 str_Selected_Prn_WAN,
                                                 True,
                                                 0,
                                                 1)
                Else

                    'Windowsの既定のプリンタを選択
                    Call FK04.FK04_GetComboSelectIndex(cboTarget,
                                                 str_Prn_FullName,
                                                 True,
                                                 0,
                                                 1)
                    '見つからない場合、取り敢えず１番目のプリンタ
                    If cboTarget.SelectedIndex = -1 And cboTarget.Items.Count > 0 Then
                        ' Only the default-printer branch has this fallback. If a saved name is
                        ' not found, the combo stays unselected and btnOk_Click then skips writing
                        ' that key.
                        cboTarget.SelectedIndex = 0
                    End If
                End If
            Next

            Ret = 0
        Catch ex As Exception
            Dim stkTrace As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stkTrace.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & stkTrace.GetFrame(0).GetMethod().Name
        End Try

        Return Ret
    End Function

    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer
        Dim Ret As Integer = -255
        Try

            ' Any value other than Zero or Space, including an unexpected one, checks the Nasi
            ' button.
            Select Case m_Joken.SurInjiDecZero
                Case enmInjiDecimalZero.Zero
                    radSurDecInjiZero.Checked = True
                Case enmInjiDecimalZero.Space
                    radSurDecInjiSpace.Checked = True
                Case Else   'enmInjiDecimalZero.Nasi
                    radSurDecInjiNasi.Checked = True
            End Select

            Ret = 0
        Catch ex As Exception
            Dim stkTrace As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stkTrace.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & stkTrace.GetFrame(0).GetMethod().Name
        End Try

        Return Ret
    End Function

    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer

        Dim Ret As Integer = -255
        Try

            With m_Joken
                ' Select Case True takes the first checked button in this order; if none is
                ' checked, Nasi is stored.
                Select Case True

                    Case radSurDecInjiZero.Checked
                        .SurInjiDecZero = enmInjiDecimalZero.Zero
                    Case radSurDecInjiSpace.Checked
                        .SurInjiDecZero = enmInjiDecimalZero.Space
                    Case Else   'radSurDecInjiNasi.Checked
                        .SurInjiDecZero = enmInjiDecimalZero.Nasi
                End Select
            End With

            Ret = 0
        Catch ex As Exception
            Dim stkTrace As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stkTrace.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & stkTrace.GetFrame(0).GetMethod().Name
        End Try

        Return Ret
    End Function

    Private Sub btnKyouyu_Click(sender As Object, e As EventArgs) Handles btnKyouyu.Click
        ' The argument is always the opposite of the current state, which keeps m_IsDispJoken1 and
        ' the layout in step.
        Call DispJoken1(Not m_IsDispJoken1)
    End Sub

    ''' <summary>
    ''' 共有設定
    ''' </summary>
    ''' <param name="PI_IsDisp"></param>
    Private Sub DispJoken1(ByVal PI_IsDisp As Boolean)
        ' The collapsed group is 20 high, so the shift is the expanded height minus 20. For
        ' example, a 120-high group gives 100: expanding adds 100 to the form and moves the
        ' controls below down 100.
        Dim Height_Shift_V As Integer = m_Height_Joken1 - 20

        ' The shift is relative and is not guarded against repeats, so calling twice with the same
        ' value moves everything twice. The constructor relies on the designer layout being
        ' expanded when it collapses the group.
        If PI_IsDisp = True Then
            grpJoken1.Height = m_Height_Joken1
            btnKyouyu.Text = "非表示"
            Me.Height += Height_Shift_V

            ' Everything laid out below grpJoken1 moves by the same amount so the gap stays
            ' closed.
            grpJoken2.Location = New Drawing.Point(grpJoken2.Location.X, grpJoken2.Location.Y + Height_Shift_V)
            grpJoken3.Location = New Drawing.Point(grpJoken3.Location.X, grpJoken3.Location.Y + Height_Shift_V)
            grpJoken4.Location = New Drawing.Point(grpJoken4.Location.X, grpJoken4.Location.Y + Height_Shift_V)
            Panel1.Location = New Drawing.Point(Panel1.Location.X, Panel1.Location.Y + Height_Shift_V)


            m_IsDispJoken1 = True
        Else
            grpJoken1.Height = 20
            btnKyouyu.Text = "表示"
            Me.Height -= Height_Shift_V

            ' Collapsing reverses the expand shift exactly, so a toggle pair returns every control
            ' to its original position.
            grpJoken2.Location = New Drawing.Point(grpJoken2.Location.X, grpJoken2.Location.Y - Height_Shift_V)
            grpJoken3.Location = New Drawing.Point(grpJoken3.Location.X, grpJoken3.Location.Y - Height_Shift_V)
            grpJoken4.Location = New Drawing.Point(grpJoken4.Location.X, grpJoken4.Location.Y - Height_Shift_V)
            Panel1.Location = New Drawing.Point(Panel1.Location.X, Panel1.Location.Y - Height_Shift_V)

            m_IsDispJoken1 = False
        End If
    End Sub

End Class
