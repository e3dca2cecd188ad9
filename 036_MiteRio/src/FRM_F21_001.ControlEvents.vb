' Handles the control events of a journal-entry output screen that has four voucher categories:
' sales (Uri), receipts (Nyk), purchases (Sir) and payments (Sha). Checkbox and radio-button
' handlers copy each category's choice into shared g_ fields, and the radio handlers then refresh
' that category's control enablement. The summary-content buttons pass a category's value to a
' selection dialog through shared fields and copy the result back only on OK. Function-key
' overrides send F5 and F11 to the text and Excel creation routines and F10 to a history dialog.
' SubChangeMode sets which panels and keys are usable before and after creation, and the remaining
' helpers set date ranges, shortcuts and the guidance label.
Partial Public Class FRM_F21_001
    Inherits FRM_COM01_001

#Region "イベント3(他Partial Fileで宣言したものを回収)"

    ''' <summary>
    ''' チェックボックス　CheckedChanged　イベント処理 統合
    ''' </summary>
    Private Sub chkUriFukugou_CheckedChanged(sender As Object, e As EventArgs) Handles chkUriFukugou.CheckedChanged,
                                                                                       chkNykFukugou.CheckedChanged,
                                                                                       chkShaFukugou.CheckedChanged,
                                                                                       chkSirFukugou.CheckedChanged
        ' The match is on the sender's Name string literal, so renaming a checkbox in the designer
        ' without updating its Case here leaves its g_b flag unchanged. Each checkbox writes only
        ' its own flag.
        Select Case DirectCast(sender, Control).Name
            Case "chkUriFukugou"
                g_bUriFukugou = chkUriFukugou.Checked
            Case "chkNykFukugou"
                g_bNykFukugou = chkNykFukugou.Checked
            Case "chkSirFukugou"
                g_bSirFukugou = chkSirFukugou.Checked
            Case "chkShaFukugou"
                g_bShaFukugou = chkShaFukugou.Checked
        End Select
    End Sub


    ''' <summary>
    ''' ラジオボタン　Click　イベント処理 統合
    ''' </summary>
    Private Sub radUriTenkiKbn_Click(sender As Object, e As EventArgs) Handles radUriTenkiKbn_DayGrp.Click, radUriTenkiKbn_Denpyo.Click, radUriTenkiKbn_None.Click, radUriTenkiKbn_Gokei.Click, radUriTenkiKbn_ToriskGrp.Click
        ' Any sender whose name is not listed falls into Case Else and becomes None. The None
        ' button itself is handled this way: clicking radUriTenkiKbn_None matches no Case and
        ' stores genmTenkiKbn.None. The field is assigned before the enablement refresh call
        ' below, so that call runs after the new value is in place.
        Select Case DirectCast(sender, Control).Name
            Case "radUriTenkiKbn_Denpyo"
                g_nUriTenkiKbn = genmTenkiKbn.Denpyo               ' 伝票1行ごと
            Case "radUriTenkiKbn_DayGrp"
                g_nUriTenkiKbn = genmTenkiKbn.DayGrp       ' 伝票同日1行にまとめる
            Case "radUriTenkiKbn_ToriskGrp"
                g_nUriTenkiKbn = genmTenkiKbn.ToriskGrp       ' 得意先ごと1行にまとめる
            Case "radUriTenkiKbn_Gokei"
                g_nUriTenkiKbn = genmTenkiKbn.Gokei  ' 伝票ごと1行に合計授受代等を合算する
            Case Else
                g_nUriTenkiKbn = genmTenkiKbn.None                 ' 仕訳出力しない
        End Select

        ' ラジオボタンの選択によりコントロールの使用可否切替
        SubControlSet_Uri()
    End Sub

    ''' <summary>
    ''' ラジオボタン　Click　イベント処理 統合
    ''' </summary>
    Private Sub radNykTenkiKbn_Click(sender As Object, e As EventArgs) Handles radNykTenkiKbn_None.Click, radNykTenkiKbn_Gokei.Click, radNykTenkiKbn_ToriskGrp.Click, radNykTenkiKbn_DayGrp.Click, radNykTenkiKbn_Denpyo.Click
        ' Same mapping as the sales handler, applied to g_nNykTenkiKbn. An unlisted name,
        ' including radNykTenkiKbn_None, yields None before SubControlSet_Nyk runs.
        Select Case DirectCast(sender, Control).Name
            Case "radNykTenkiKbn_Denpyo"
                g_nNykTenkiKbn = genmTenkiKbn.Denpyo            ' 伝票1行ごと
            Case "radNykTenkiKbn_DayGrp"
                g_nNykTenkiKbn = genmTenkiKbn.DayGrp      ' 伝票同日1行にまとめる
            Case "radNykTenkiKbn_ToriskGrp"
                g_nNykTenkiKbn = genmTenkiKbn.ToriskGrp       ' 得意先ごと1行にまとめる
            Case "radNykTenkiKbn_Gokei"
                g_nNykTenkiKbn = genmTenkiKbn.Gokei  ' 伝票ごと1行に合計授受代等を合算する
            Case Else
                g_nNykTenkiKbn = genmTenkiKbn.None              ' 仕訳出力しない
        End Select
        ' ラジオボタンの選択によりコントロールの使用可否切替
        SubControlSet_Nyk()
    End Sub

    ''' <summary>
    ''' ラジオボタン　Click　イベント処理 統合
    ''' </summary>
    Private Sub radSirTenkiKbn_Click(sender As Object, e As EventArgs) Handles radSirTenkiKbn_None.Click, radSirTenkiKbn_Gokei.Click, radSirTenkiKbn_ToriskGrp.Click, radSirTenkiKbn_DayGrp.Click, radSirTenkiKbn_Denpyo.Click
        ' Same mapping for purchases into g_nSirTenkiKbn, followed by SubControlSet_Sir. An
        ' unlisted name, including radSirTenkiKbn_None, yields None.
        Select Case DirectCast(sender, Control).Name
            Case "radSirTenkiKbn_Denpyo"
                g_nSirTenkiKbn = genmTenkiKbn.Denpyo               ' 伝票1行ごと
            Case "radSirTenkiKbn_DayGrp"
                g_nSirTenkiKbn = genmTenkiKbn.DayGrp       ' 伝票同日1行にまとめる
            Case "radSirTenkiKbn_ToriskGrp"
                g_nSirTenkiKbn = genmTenkiKbn.ToriskGrp       ' 取引先ごと1行にまとめる
            Case "radSirTenkiKbn_Gokei"
                g_nSirTenkiKbn = genmTenkiKbn.Gokei  ' 伝票ごと1行に合計授受代等を合算する
            Case Else
                g_nSirTenkiKbn = genmTenkiKbn.None                  ' 仕訳出力しない
        End Select
        ' ラジオボタンの選択によりコントロールの使用可否切替
        SubControlSet_Sir()
    End Sub


    ''' <summary>
    ''' ラジオボタン　Click　イベント処理 統合
    ''' </summary>
    Private Sub radShaTenkiKbn_Click(sender As Object, e As EventArgs) Handles radShaTenkiKbn_None.Click, radShaTenkiKbn_Gokei.Click, radShaTenkiKbn_ToriskGrp.Click, radShaTenkiKbn_DayGrp.Click, radShaTenkiKbn_Denpyo.Click
        ' Same mapping for payments into g_nShaTenkiKbn, followed by SubControlSet_Sha. An
        ' unlisted name, including radShaTenkiKbn_None, yields None.
        Select Case DirectCast(sender, Control).Name
            Case "radShaTenkiKbn_Denpyo"
                g_nShaTenkiKbn = genmTenkiKbn.Denpyo              ' 伝票1行ごと
            Case "radShaTenkiKbn_DayGrp"
                g_nShaTenkiKbn = genmTenkiKbn.DayGrp      ' 伝票同日1行にまとめる
            Case "radShaTenkiKbn_ToriskGrp"
                g_nShaTenkiKbn = genmTenkiKbn.ToriskGrp       ' 取引先ごと1行にまとめる
            Case "radShaTenkiKbn_Gokei"
                g_nShaTenkiKbn = genmTenkiKbn.Gokei  ' 伝票ごと1行に合計授受代等を合算する
            Case Else
                g_nShaTenkiKbn = genmTenkiKbn.None              ' 仕訳出力しない
        End Select
        ' ラジオボタンの選択によりコントロールの使用可否切替
        SubControlSet_Sha()
    End Sub


    ''' <summary>
    ''' ボタン　摘要内容選択　Click処理 統合
    ''' </summary>
    Private Sub btnTekiyou_Click(sender As Object, e As EventArgs) Handles btnUriTekiyou.Click, btnNykTekiyou.Click, btnShaTekiyou.Click, btnSirTekiyou.Click
        ' Holds any error text. The Finally block shows it only when it is non-empty, so the
        ' success path displays nothing.
        Dim wErrMsg As String = ""
        Dim wFrmF21003 As FRM_F21_003 = Nothing     ' 摘要内容選択

        Try

            ' g_sDenBnrNm and g_nTekiyou serve as the hand-off to the dialog. Both are filled from
            ' the clicked category before the dialog is created. An unknown sender exits here
            ' before any dialog exists, so the Finally block finds wFrmF21003 still Nothing.
            Select Case DirectCast(sender, Control).Name
                Case "btnUriTekiyou"
                    g_sDenBnrNm = "売上"   ' 伝票分類見出し
                    g_nTekiyou = g_nUriTekiyou
                Case "btnNykTekiyou"
                    g_sDenBnrNm = "入金"   ' 伝票分類見出し
                    g_nTekiyou = g_nNykTekiyou
                Case "btnSirTekiyou"
                    g_sDenBnrNm = "仕入"   ' 伝票分類見出し
                    g_nTekiyou = g_nSirTekiyou
                Case "btnShaTekiyou"
                    g_sDenBnrNm = "支払"   ' 伝票分類見出し
                    g_nTekiyou = g_nShaTekiyou
                Case Else
                    Exit Sub
            End Select

            ' 摘要内容選択画面を表示
            wFrmF21003 = New FRM_F21_003
            wFrmF21003.ShowDialog(Me)

            ' 終了ステータスチェック
            If wFrmF21003.DialogResult = System.Windows.Forms.DialogResult.OK Then
                ' The value is copied back only when the dialog closes with OK, so cancelling
                ' keeps the category's previous g_n…Tekiyou value. The same name switch as above
                ' picks the target field.
                Select Case DirectCast(sender, Control).Name
                    Case "btnUriTekiyou"                 ' 売上
                        g_nUriTekiyou = g_nTekiyou
                    Case "btnNykTekiyou"                 ' 入金
                        g_nNykTekiyou = g_nTekiyou
                    Case "btnSirTekiyou"                 ' 仕入
                        g_nSirTekiyou = g_nTekiyou
                    Case "btnShaTekiyou"                 ' 支払
                        g_nShaTekiyou = g_nTekiyou
                End Select
            End If

            ' Disposing and clearing the reference here means the Finally check skips a second
            ' dispose. If an exception occurs before this point, Finally disposes the dialog
            ' instead.
            wFrmF21003.Dispose()
            wFrmF21003 = Nothing

            ' 次フォーカス移動対象コントロールにフォーカスを移動
            SelectNextControl(DirectCast(sender, Control), True, True, True, True)

        Catch ex As Exception
            ' GetFrame(0) is this method's own frame, so the message carries this form's type name
            ' and the name btnTekiyou_Click after the exception text.
            Dim stFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString & vbCrLf & stFrame.GetMethod().Name
        Finally
            ' Exceptions during cleanup are swallowed so that the error message below is still
            ' shown.
            If wFrmF21003 IsNot Nothing Then
                Try
                    wFrmF21003.Dispose()
                    wFrmF21003 = Nothing
                Catch ex As Exception
                End Try
            End If
            ' Only a non-empty message is shown, with the screen name constant as the caption.
            If wErrMsg <> "" Then
                MessageBox.Show(wErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' F5処理
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
        ' 仕訳テキストデータを作成してゆく
        SubMakeSiwakeTxt()
    End Sub
    ''' <summary>
    ''' F6処理
    ''' </summary>
    Protected Overrides Sub SubF6Syori()
    End Sub
    ''' <summary>
    ''' F7処理
    ''' </summary>
    Protected Overrides Sub SubF7Syori()
    End Sub
    ''' <summary>
    ''' F8処理
    ''' </summary>
    Protected Overrides Sub SubF8Syori()
    End Sub
    ''' <summary>
    ''' F9処理
    ''' </summary>
    Protected Overrides Sub SubF9Syori()
    End Sub
    ''' <summary>
    ''' F10処理
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
        ' Same error-collection pattern as btnTekiyou_Click: the message is built in Catch and
        ' shown in Finally.
        Dim wErrMsg As String = ""
        Dim wFrmF21002 As FRM_F21_002 = Nothing

        ' The operation log is written before the dialog is created. If logging throws, the
        ' history screen is not shown and the error message appears instead.
        Try
            ' オペレーションログを記録します
            FK01.FK01_WriteOpeLog("履歴", "仕訳作成履歴の表示")

            ' 作成履歴画面を表示
            wFrmF21002 = New FRM_F21_002()
            ' Modal display: the code below runs only after the history screen closes.
            wFrmF21002.ShowDialog(Me)
            ' Explicit disposal followed by Nothing keeps Finally from disposing the dialog again.
            wFrmF21002.Dispose()
            wFrmF21002 = Nothing

        Catch ex As Exception
            ' The frame is this method's own, so the message names this form's type and
            ' SubF10Syori.
            Dim stFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString & vbCrLf & stFrame.GetMethod().Name
        Finally
            ' Cleanup here only matters when an exception occurred between creating and disposing
            ' the dialog.
            If wFrmF21002 IsNot Nothing Then
                Try
                    wFrmF21002.Dispose()
                    wFrmF21002 = Nothing
                Catch ex As Exception
                End Try
            End If
            ' Shown only when an exception was caught.
            If wErrMsg <> "" Then
                MessageBox.Show(wErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' F11処理
    ''' </summary>
    Protected Overrides Sub SubF11Syori()
        ' 仕訳Excelを作成してゆく
        SubMakeSiwakeXls()
    End Sub


    ''' <summary>
    ''' 指定されたコンテナ内にあるコントロールの機能を指定されたEnabled状態にします
    ''' </summary>
    ''' <param name="PI_Container">このコンテナ内のコントロールをEnabled状態にします</param>
    ''' <param name="PI_ChildEnabled">コントロールをEnabled状態にするか否か</param>
    ''' <remarks></remarks>
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, ByVal PI_ChildEnabled As Boolean)
        ' Walks the container's direct children. Only the listed input control types and Button
        ' have Enabled set. Panel and GroupBox are never disabled themselves; the walk recurses
        ' into them, so nested inputs at any depth are reached. For example, a Button inside a
        ' GroupBox inside a Panel is set on the second recursion. Any other type, such as a label,
        ' is left unchanged.
        For Each ctl As Control In PI_Container.Controls
            Select Case TypeName(ctl)
                ' TypeName returns the runtime class name, so a control derived from one of these
                ' types under a different class name does not match and keeps its current state.
                Case "Ctl_GcColorText", "Ctl_GcColorNum", "Ctl_GcColorDate", "Ctl_GcColorCombo", "Ctl_GcCdBox", "Ctl_ColorCheck", "Ctl_ColorRadio", "Button"
                    ctl.Enabled = PI_ChildEnabled
                Case "Panel", "GroupBox"
                    ' Containers without children are skipped, which avoids an empty recursive
                    ' call.
                    If ctl.HasChildren = True Then
                        SetChildCtrlEnabled(ctl, PI_ChildEnabled)
                    End If
                Case Else
            End Select
        Next
    End Sub

    ''' <summary>
    ''' 操作説明を表示する
    ''' </summary>
    ''' <param name="PI_CtrlName">フォーカスが来たコントロールの名称</param>
    ''' <remarks></remarks>
    Private Sub ShowSetumei(ByVal PI_CtrlName As String)
        ' Clearing first means any control not listed below leaves the guidance label blank.
        lblSetumei.Text = ""

        ' The cases compare against each control's Name property at run time, so renaming a
        ' control in the designer keeps this switch in step, unlike the string literals in the
        ' handlers above.
        Select Case PI_CtrlName

            ' --- 出力対象
            Case radOutKbn_Mi.Name, radOutKbn_Sumi.Name
                ' The two output-category radio buttons share one message.
                lblSetumei.Text = "【出力区分】仕訳出力の対象を選択します"

                ' --- 出力基準
            Case radSyutuKjn_Sime.Name
                lblSetumei.Text = "【出力基準】出力期間の対象となる日付を請求/支払締日とします"
            Case radSyutuKjn_Den.Name
                lblSetumei.Text = "【出力基準】出力期間の対象となる日付を伝票日付とします"

                ' --- 出力期間
            Case txtDenYmd_Fr.Name, txtDenYmd_To.Name
                lblSetumei.Text = "【出力期間】仕訳出力の対象とする日付の範囲を指定します"
            ' The closing date and its three radio buttons share one guidance text.
            Case txtKessanYmd.Name, radNasi.Name, radBfKessan.Name, radAfKessan.Name
                lblSetumei.Text = "【決算】決算前後で仕訳作成を行う場合に指定します"

                ' --- 転記条件
            Case radUriTenkiKbn_Denpyo.Name, radUriTenkiKbn_DayGrp.Name, radUriTenkiKbn_ToriskGrp.Name, radUriTenkiKbn_Gokei.Name,
                 radNykTenkiKbn_Denpyo.Name, radNykTenkiKbn_DayGrp.Name, radNykTenkiKbn_ToriskGrp.Name, radNykTenkiKbn_Gokei.Name,
                 radSirTenkiKbn_Denpyo.Name, radSirTenkiKbn_DayGrp.Name, radSirTenkiKbn_ToriskGrp.Name, radSirTenkiKbn_Gokei.Name,
                 radShaTenkiKbn_Denpyo.Name, radShaTenkiKbn_DayGrp.Name, radShaTenkiKbn_ToriskGrp.Name, radShaTenkiKbn_Gokei.Name
                lblSetumei.Text = "【転記種類】伝票分類ごとに弥生会計への転記方法を指定します"

            Case chkUriFukugou.Name, chkNykFukugou.Name, chkSirFukugou.Name, chkShaFukugou.Name
                lblSetumei.Text = "【複合仕訳】チェックONにすると、その伝票分類の仕訳は借方/貸方科目単位で集約して出力されます"

            Case btnUriTekiyou.Name, btnNykTekiyou.Name, btnSirTekiyou.Name, btnShaTekiyou.Name
                lblSetumei.Text = "【摘要設定】仕訳データの摘要への出力内容を選択するための子画面が表示されます"

                ' --- ボタン
            Case btnF5.Name
                lblSetumei.Text = "【実行】仕訳用テキストデータの作成を行います"
            ' F6 to F9 have no text, so the label stays blank for them; their processing overrides
            ' are empty as well.
            Case btnF6.Name
            Case btnF7.Name
            Case btnF8.Name
            Case btnF9.Name
            Case btnF10.Name
                lblSetumei.Text = "【履歴】仕訳作成履歴画面が表示されます"
            Case btnF11.Name
                lblSetumei.Text = "【印刷】作成した仕訳用テキストデータの内容を確認できるリストを作成します"
            Case btnF12.Name
                lblSetumei.Text = "【終了】この画面を終了します"

        End Select
    End Sub


    ''' <summary>
    ''' 通常の項目のプロパティ設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetNrmCtlProperty()

        ' The same range, written as strings, is set on all three date boxes. Changing one without
        ' the others would let the from, to and closing dates accept different ranges.
        With txtDenYmd_Fr
            .orgMinValue = "1901/01/01"           ' 日付範囲
            .orgMaxValue = "2999/12/31"
        End With
        With txtDenYmd_To
            .orgMinValue = "1901/01/01"           ' 日付範囲
            .orgMaxValue = "2999/12/31"
        End With
        With txtKessanYmd
            .orgMinValue = "1901/01/01"           ' 日付範囲
            .orgMaxValue = "2999/12/31"
        End With

    End Sub

    ''' <summary>
    ''' このフォームのショートカット設定
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラー発生時、MSG格納</param>
    ''' <returns>-255:不正な引数(引数の設定(PO_ErrMsgのセットは無し)ミス)
    '''           -9:異常終了(PO_ErrMsgにメッセージのセットがある)
    '''           -1:キャンセルにより終了
    '''            0:正常終了</returns>
    ''' <remarks></remarks>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        ' Preset so that any exit before the final assignment returns -255. Only a run that
        ' reaches the end of the Try returns 0. On an exception, PO_ErrMsg is filled but the
        ' return stays -255.
        SetShortcutsAll = -255             ' 関数戻り値のデフォルト値を設定

        Dim sKeys As New List(Of String)

        Try
            ' 変数初期化
            PO_ErrMsg = ""
            ' The list is cleared and nothing is added, so CtlDef.SetShortcuts receives an empty
            ' key array for this form.
            sKeys.Clear()

            ' ショートカット定義
            CtlDef.SetShortcuts(Me, GcShortcut1, sKeys.ToArray, True)

            SetShortcutsAll = 0

        Catch ex As Exception
            Dim stFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString & vbCrLf & stFrame.GetMethod().Name
        End Try

    End Function


    ''' <summary>
    ''' 画面の表示モードを切り替えます
    ''' </summary>
    ''' <param name="PI_Mode">切替後の表示モード</param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        ' Collects a message from either the Case Else branch or an exception, to be shown once in
        ' Finally.
        Dim wErrMsg As String = ""

        Try
            Select Case PI_Mode
                ' Hides and disables both condition groups and makes every key from F5 to F11
                ' unusable. F12 is not touched here, so it keeps whatever state it was given
                ' elsewhere.
                Case MyMode.InitErr
                    ' *** ロード時に異常終了させる場合
                    With grpJoken
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpTenkiKbn
                        .Enabled = False
                        .Visible = False
                    End With

                    ' --- 起動時のボタン設定
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' The groups must be enabled and visible before SetChildCtrlEnabled re-enables
                ' their inputs. Otherwise the children would stay unusable while their parent
                ' group is disabled.
                Case MyMode.BeforeSiwake
                    ' --- 作成実行前
                    ' キー操作可能とする
                    With grpJoken
                        .Enabled = True
                        .Visible = True
                    End With
                    SetChildCtrlEnabled(pnlJoken, True)
                    With grpTenkiKbn
                        .Enabled = True
                        .Visible = True
                    End With
                    SetChildCtrlEnabled(pnlTenkiKbn, True)

                    ' --- ボタン設定
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' The groups stay enabled and visible so the chosen conditions remain readable,
                ' while their input children are disabled so they cannot be edited after creation.
                Case MyMode.AfterSiwake
                    '  --- 作成実行後
                    ' キー操作は無効にする
                    With grpJoken
                        .Enabled = True
                        .Visible = True
                    End With
                    SetChildCtrlEnabled(pnlJoken, False)
                    With grpTenkiKbn
                        .Enabled = True
                        .Visible = True
                    End With
                    SetChildCtrlEnabled(pnlTenkiKbn, False)

                    ' --- ボタン設定
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                ' An unknown mode builds an error message containing the numeric mode value, and
                ' the Finally block shows it.
                Case Else
                    wErrMsg = "入力パラメータが不正です。" & vbCrLf _
                            & "PI_Mode = " & PI_Mode & "  " _
                            & "SubChangeModeプロシージャ"
            End Select

            ' 現在のモードをグローバル変数に設定
            m_Mode = PI_Mode

        Catch ex As Exception
            ' The frame is this method's own, so the message names this form's type and
            ' SubChangeMode.
            Dim stFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString & vbCrLf & stFrame.GetMethod().Name
        Finally
            If wErrMsg <> "" Then
                MessageBox.Show(wErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

End Class
