' Modal dialog that collects two staff codes and a printer before a report run. The constructor
' registers shortcuts, reads the last-used printer from the ini file, fills and preselects the
' printer list, then loads both codes from the shared MDL_LU05_Main.m_Joken. OK (or F5) checks the
' codes, writes them back to m_Joken, requires a printer, saves it to the ini file and returns
' DialogResult.OK, while Escape or Cancel just closes. The helper functions return 0 on success or
' -255 after an exception, handing the message out through a ByRef string that the caller
' displays.
Imports GrapeCity.Win.Editors
Public Class FRM_LU05_002
    Sub New()
        InitializeComponent()

        Dim strErrMsg As String = ""
        Dim WW_PrinterName As String = ""

        Try
            '-----------------------------------------------------
            ' ショートカットセット処理
            '-----------------------------------------------------
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            '-----------------------------------------------------
            ' 初期値セット
            '-----------------------------------------------------

            Dim stDefaultPrinterName As String = ""         'デフォルト値
            Dim stIniPrinterName As String = ""             'Iniファイル設定値
            Dim stPrinterName As String = ""                'プリンタ制御

            '① iniファイルに前回印刷プリンタの設定があれば取得
            If Com05_IniGet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", WW_PrinterName) = 0 And WW_PrinterName <> "" Then
                stIniPrinterName = Trim(WW_PrinterName)
            End If
            '②接続されていない共有プリンタか確認
            stPrinterName = Com02_CheckWanPrinter(stIniPrinterName, "", False)

            '③プリンタ一覧の作成
            Dim WW_Printers() As String = FK04_GetPrinter(stDefaultPrinterName)
            For WW_LOOP As Integer = 0 To WW_Printers.Length - 1
                ' Each printer name serves as both the item text and its value.
                cboPrinter.AddList(WW_Printers(WW_LOOP), WW_Printers(WW_LOOP))
            Next
            '④プリンタ一覧のデフォルトは、前回プリンタがあれば前回プリンタ、それ以外ならデフォルトプリンタ
            If stPrinterName <> "" Then
                FK04_GetComboSelectIndex(cboPrinter, stPrinterName, True, 0, 1)
            Else
                FK04_GetComboSelectIndex(cboPrinter, stDefaultPrinterName, True, 0, 1)
                ' If the default name matched no item, the first printer is selected; with no
                ' printers at all the index stays -1 and the blank-printer check on OK stops the
                ' user.
                If cboPrinter.SelectedIndex = -1 And cboPrinter.Items.Count > 0 Then
                    cboPrinter.SelectedIndex = 0
                End If
            End If

            '-----------------------------------------------------
            ' コントロール初期化
            '-----------------------------------------------------
            If InitControl(strErrMsg) < 0 Then
                ' Exit Try skips setting focus, but Finally still shows the message and marks the
                ' dialog Abort.
                Exit Try
            End If

            Me.ActiveControl = txtKensyuTanCd
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            ' Frame 0 of a new StackTrace is the current method, so the message ends with this
            ' type and method name.
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "整備売上確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

#Region "キー押下"
    ''' <summary>
    ''' キー押下処理
    ''' </summary>
    Private Sub FRM_LU05_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' The shortcuts are ignored while a custom control's list is dropped down or the form is
        ' disabled.
        If Not CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) AndAlso Me.Enabled Then
            Select Case e.KeyCode
                Case Keys.Escape
                    e.Handled = True
                    ' The handlers never use sender or e, so passing Nothing is enough to reuse
                    ' them.
                    btnCancel_Click(Nothing, Nothing)
                Case Keys.F5
                    e.Handled = True
                    btnOk_Click(Nothing, Nothing)
            End Select
        End If
    End Sub
#End Region

#Region "ボタンクリック"
    ''' <summary>
    ''' OKボタンクリック処理
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim errMessage As String = ""
        Try
            '---------------------------
            ' 入力チェック
            '---------------------------
            If ErrCheck(errMessage) < 0 Then
                Exit Try
            End If

            '---------------------------
            ' 画面の状態を共有変数に退避
            '---------------------------
            If SetJoken(errMessage) < 0 Then
                Exit Try
            End If

            '   プリンタ未選択時、画面に返す。
            If Trim(cboPrinter.Text) = "" Then
                Me.ActiveControl = cboPrinter
                MessageBox.Show("プリンタを選択してください", "整備売上確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Try
            End If

            'プリンタ選択直接iniファイルUPDATE
            Com05_IniSet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", cboPrinter.SelectedItem.Text)

            Me.DialogResult = DialogResult.OK
            Me.Close()

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            errMessage = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If errMessage <> "" Then
                MessageBox.Show(errMessage, "整備売上確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' キャンセルボタンクリック処理
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' No DialogResult is set here, so a modal caller sees Cancel.
        Me.Close()
    End Sub
#End Region

#Region "ファンクション"
    ''' <summary>
    ''' エラーチェック
    ''' </summary>
    Private Function ErrCheck(ByRef PO_ErrMsg As String) As Integer
        ' The result starts at -255 so the exception path returns it; only reaching Return 0 means
        ' success.
        ErrCheck = -255

        Try
            'エラーメッセージクリア
            PO_ErrMsg = ""

            txtKensyuTanCd.CdCheck()
            txtSeibiUriTanCd.CdCheck()

            Return 0
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function
    ''' <summary>
    ''' コントロール設定内容初期化
    ''' </summary>
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer
        InitControl = -255
        Try
            With MDL_LU05_Main.m_Joken
                '検収担当者コード
                txtKensyuTanCd.Text = .KensyuTanCd
                txtKensyuTanCd.CdCheck()
                '整備売上担当者コード
                txtSeibiUriTanCd.Text = .SeibiUriTanCd
                txtSeibiUriTanCd.CdCheck()

            End With

            ' For the Sumi type the sales staff box is disabled, yet its restored value is still
            ' copied back by SetJoken.
            If MDL_LU05_Main.m_Joken.SyoriType = MDL_LU05_001.enmSeibiUriType.Sumi Then
                txtSeibiUriTanCd.Enabled = False
            End If
            Return 0
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' 検索条件を設定
    ''' </summary>
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer
        SetJoken = -255
        Try
            With MDL_LU05_Main.m_Joken
                ' The text is stored untrimmed, exactly as shown in the boxes.
                .KensyuTanCd = txtKensyuTanCd.Text
                .SeibiUriTanCd = txtSeibiUriTanCd.Text
            End With

            Return 0
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function
#End Region

End Class
