' Runs a small printer-choice dialog tied to the main report form. The constructor reads a saved
' printer name from the ini file, under the section named after this form with "002" replaced by
' "001" and the key ZenkaiPrinterName. Com02_CheckWanPrinter derives a default from that name,
' cboPrinter is filled from FK04_GetPrinter, and an entry is preselected. OK writes the selected
' name back under the same section and key and closes with DialogResult OK; Escape and F5 reach
' the Cancel and OK handlers through the form's KeyDown. InitControl and SetJoken only set their
' result to 0 inside a With on m_Joken.
Option Strict Off
Option Explicit On

Imports MiteRio.MDL_LG05_Main

Public Class FRM_LG05_002

#Region "処理定数、処理列挙型"

    ''' <summary>
    ''' Used as the caption of every message box this dialog shows.
    ''' </summary>
    Private Const C_XLS_SHEET_NM As String = "貸出一覧表"

#End Region

    Public Sub New()
        ' この設計担当者は windows フォーム デザイナで使う必要です。
        InitializeComponent()

        Dim strErrMsg As String = ""
        Dim strErrNm As String = ""

        '変数定義
        Try
            Dim strSrhKey_Printer As String
            Dim gestrPrinter As String
            Dim gstrPrinter As String()

            'ショートカットキー設定
            Call CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            'インスタンスの取得・初期化
            strSrhKey_Printer = ""

            gestrPrinter = ""

            ' 全体設定での設定があれば設定

            Const RTPort As String = "ZenkaiPrinterName"

            ' The saved name is used only when the read returns 0 and yields non-empty text;
            ' otherwise gestrPrinter stays empty.
            If Com05_IniGet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), RTPort, strErrNm) = 0 And strErrNm <> "" Then
                gestrPrinter = Trim(strErrNm)
            End If

            Dim strPrinter As String = gestrPrinter
            Dim strNowPrinter As String = ""
            Dim intWebPrinter As Boolean = False
            ' The returned default printer name drives the preselection below; an empty result
            ' falls through to the search key.
            Dim strDefPrinter As String = Com02_CheckWanPrinter(strPrinter, strNowPrinter, intWebPrinter)

            'プリンタを取得
            gstrPrinter = FK04_GetPrinter(strSrhKey_Printer)
            'プリンタコンボをセット
            For i As Integer = 0 To gstrPrinter.Length - 1
                Call Me.cboPrinter.AddList(gstrPrinter(i), gstrPrinter(i))
            Next

            ' A non-empty default is looked up in the combo. Otherwise the search key is tried,
            ' and if nothing got selected and the list has entries, the first printer is chosen.
            If strDefPrinter <> "" Then
                'フォーム起動時、プリンタは前面、排他に関わらず、ログインプリンタから開始
                FK04_GetComboSelectIndex(Me.cboPrinter, strDefPrinter, True, 0, 1)
            Else
                FK04_GetComboSelectIndex(Me.cboPrinter, strSrhKey_Printer, True, 0, 1)
                If (Me.cboPrinter.SelectedIndex = -1) And (Me.cboPrinter.Items.Count > 0) Then
                    Me.cboPrinter.SelectedIndex = 0
                End If
            End If


        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' A construction failure sets DialogResult to Abort after the warning, which lets
                ' the caller tell it apart from OK.
                DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' フォームをクローズする
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FRM_LG05_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Keys are ignored while a custom drop-down is open or the form is disabled, so Escape
        ' closes the list rather than the dialog.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True OrElse
            Me.Enabled = False Then
            Exit Sub
        End If

        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                ' The handlers are called with Nothing arguments; neither one reads sender or e.
                Call Me.btnCancel_Click(Nothing, Nothing)
            Case Keys.F5
                e.Handled = True
                Call Me.btnOk_Click(Nothing, Nothing)
        End Select

    End Sub


    ''' <summary>
    ''' OKボタンの押下処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click

        Dim strErrMsg As String = ""

        Try


            'ログ出力
            Call FK01_WriteOpeLog("設定", "詳細設定の保存")

            'コントロールへのセット
            If SetJoken(strErrMsg) < 0 Then Exit Sub

            ' A blank printer box keeps the dialog open with focus on the combo, and nothing is
            ' saved.
            If Trim(cboPrinter.Text) = "" Then
                Me.ActiveControl = Me.cboPrinter
                MessageBox.Show("プリンタを選択してください", C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' Written to the same section and key the constructor reads, so the next opening
            ' starts from this printer.
            Call Com05_IniSet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", cboPrinter.SelectedItem.Text)

            ' フォームを閉じる
            DialogResult = Windows.Forms.DialogResult.OK
            ' Close is reached only if the write above did not throw; otherwise the dialog stays
            ' open and shows the error.
            Me.Close()


        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' CANCELボタンの押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        ' フォームを閉じる
        Me.Close()

    End Sub
    ''' <summary>
    ''' 画面初期処理
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer

        Dim lngFnc_Ret As Integer

        ' -255 remains only when an exception occurs, and the message goes back through PO_ErrMsg
        ' rather than a message box.
        lngFnc_Ret = -255

        Try
            With m_Joken
                lngFnc_Ret = 0
            End With

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try
        Return lngFnc_Ret

    End Function
    ''' <summary>
    ''' 画面 ==> 送信情報
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer

        Dim lngFnc_Ret As Integer

        ' Returns 0 on the normal path, so btnOk_Click proceeds; -255 with PO_ErrMsg filled
        ' signals an exception.
        lngFnc_Ret = -255

        Try

            With m_Joken

                lngFnc_Ret = 0

            End With

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try
        Return lngFnc_Ret

    End Function

End Class
