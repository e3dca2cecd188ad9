Public Class RentalConfirmationForm
    ''' <summary>
    ''' Height in pixels that the shared-settings group shrinks to when collapsed. btnKyoyu_Click
    ''' subtracts it from m_kyoyuHeight to find how far the controls below move.
    ''' </summary>
    Const C_KYOYU_HEIGHT_CLOSE = 20 '共有設定を閉じたときの高さ
    ''' <summary>
    ''' Expanded height of the shared-settings group, taken from the designer layout in the
    ''' constructor. For example, 120 gives a collapse shift of 120 - 20 = 100 pixels.
    ''' </summary>
    Private m_kyoyuHeight As Integer '共有設定を開いた時のグループ高さ

    Public Sub New()

        'この呼び出しはデザイナーで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。

        ' エラーメッセージを初期化
        Dim Msg As String = ""

        Try
            ' Read before any toggle changes the group height, so the expanded size is kept for
            ' restoring later.
            m_kyoyuHeight = Me.grpKyoyu.Height

            'フォーム全体のキーイベントをフォームで受け取る
            CtlDef.SetShortcuts(Me, Me.GcShortcut1, Nothing, True)

            ' The swatch labels start from the module-level colours, and the user edits only the
            ' labels. Nothing reaches the module until OK runs SetJoken.
            Me.lblColorMitumori.BackColor = MDL_LG03_Main.m_colorMitumori
            Me.lblColorJyuYoyaku.BackColor = MDL_LG03_Main.m_colorJyuYoyaku
            Me.lblColorJyuZan.BackColor = MDL_LG03_Main.m_colorJyuZan
            Me.lblColorJyuSumi.BackColor = MDL_LG03_Main.m_colorJyuSumi
            Me.lblColorHenSumi.BackColor = MDL_LG03_Main.m_colorHenSumi

        Catch ex As Exception
            ' GetFrame(0) is the frame of the method running this code, so the message names this
            ' form's type and the method where the exception was caught.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            Msg = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                & sf.GetMethod().Name
        Finally
            If Msg <> "" Then
                MessageBox.Show(Msg, "貸出機材確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Setting Abort records on the form that construction failed, even though the form
                ' object still exists.
                DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    Private Sub FRM_LG03_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        ' While a custom control's dropdown is open, the form does not act on the key, so Escape
        ' or F5 does not close or save the form.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub

        If Me.Enabled = False Then Exit Sub

        'システムで使用するキー
        Select Case e.KeyCode
            ' Escape and F5 repeat the Cancel and OK buttons with null arguments. Handled = True
            ' marks the key as consumed.
            Case Keys.Escape
                e.Handled = True
                btnCancel_Click(Nothing, Nothing)
            Case Keys.F5
                e.Handled = True
                Me.btnOk_Click(Nothing, Nothing)
        End Select

    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click

        ' エラーメッセージを初期化
        Dim Msg As String = ""
        Try
            ' The operation log is written first, so the attempt is recorded even if saving fails
            ' later.
            Call FK01_WriteOpeLog("設定", "詳細設定の保存")

            '設定を退避
            If SetJoken(Msg) < 0 Then
                ' On failure SetJoken returns -255 and fills Msg. Exit Try skips the writes and
                ' the close, and the Finally block shows the message while the form stays open.
                Exit Try
            End If

            ' Each colour is stored as the decimal text of its ARGB integer under a fixed key;
            ' opaque red, for example, becomes "-65536". These lines read the module values that
            ' SetJoken has just updated, so that call must come first.
            Call FK01_WriteUnyoInfo("LG03", "", "ColorMitumori", MDL_LG03_Main.m_colorMitumori.ToArgb.ToString, Msg, True, True, "", "", "", "")
            Call FK01_WriteUnyoInfo("LG03", "", "ColorJyuYoyaku", MDL_LG03_Main.m_colorJyuYoyaku.ToArgb.ToString, Msg, True, True, "", "", "", "")
            Call FK01_WriteUnyoInfo("LG03", "", "ColorJyuZan", MDL_LG03_Main.m_colorJyuZan.ToArgb.ToString, Msg, True, True, "", "", "", "")
            Call FK01_WriteUnyoInfo("LG03", "", "ColorJyuSumi", MDL_LG03_Main.m_colorJyuSumi.ToArgb.ToString, Msg, True, True, "", "", "", "")
            Call FK01_WriteUnyoInfo("LG03", "", "ColorHenSumi", MDL_LG03_Main.m_colorHenSumi.ToArgb.ToString, Msg, True, True, "", "", "", "")

            ' Reached only if SetJoken succeeded and none of the five writes threw an exception.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            Msg = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                & sf.GetMethod().Name
        Finally
            If Msg <> "" Then
                MessageBox.Show(Msg, "貸出機材確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        ' Closing here does not copy the label colours back, so any picks made in this dialog are
        ' discarded.
        Me.Close()

    End Sub

    ''' <summary>
    ''' 初期設定
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ出力用</param>
    ''' <returns>成功しました = 0, -255 = エラー</returns>
    ''' <remarks></remarks>
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer

        ' 返り値を初期化
        Dim rtn As Integer = -255

        ' Returns 0 after reading the module condition. Any exception leaves -255 and puts the
        ' message, type and method name into PO_ErrMsg.
        Try

            Dim Joken As ShipmentReportData.Joken = MDL_LG03_Main.m_Joken

            rtn = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                & sf.GetMethod().Name
        End Try

        Return rtn

    End Function

    ''' <summary>
    ''' 設定内容を退避
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ出力用</param>
    ''' <returns>成功しました = 0, -255 = エラー</returns>
    ''' <remarks></remarks>
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer

        ' 返り値を初期化
        Dim rtn As Integer = -255

        ' Copies five swatch colours to the module: Mitumori, JyuYoyaku, JyuZan, JyuSumi and
        ' HenSumi. The Syuri and Htu labels can be clicked, but they are not copied here.
        Try

            Dim Joken As ShipmentReportData.Joken = MDL_LG03_Main.m_Joken

            'moduleへ設定
            MDL_LG03_Main.m_colorMitumori = Me.lblColorMitumori.BackColor
            MDL_LG03_Main.m_colorJyuYoyaku = Me.lblColorJyuYoyaku.BackColor
            MDL_LG03_Main.m_colorJyuZan = Me.lblColorJyuZan.BackColor
            MDL_LG03_Main.m_colorJyuSumi = Me.lblColorJyuSumi.BackColor
            MDL_LG03_Main.m_colorHenSumi = Me.lblColorHenSumi.BackColor

            rtn = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                & sf.GetMethod().Name
        End Try

        Return rtn

    End Function

    ''' <summary>
    ''' 色設定押下時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lblColorMitumori_Click(sender As Object, e As EventArgs) Handles lblColorMitumori.Click, lblColorSyuri.Click, lblColorHenSumi.Click, lblColorJyuYoyaku.Click, lblColorJyuZan.Click, lblColorJyuSumi.Click, lblColorHtuYoyaku.Click, lblColorHtuZan.Click, lblColorHtuSumi.Click

        ' One handler serves nine swatch labels, and sender tells which label was clicked. If the
        ' dialog is cancelled, the label keeps its colour.
        Dim lbl As Label = CType(sender, Label)

        'カラーダイアログのインスタンス生成
        Dim cdlg As New ColorDialog()

        '初期表示する色
        cdlg.Color = CType(sender, Label).BackColor

        'ダイアログを表示する
        If cdlg.ShowDialog() = DialogResult.OK Then
            'OKボタンがクリックされたとき、選択された色でBackColorを変える
            lbl.BackColor = cdlg.Color
        End If

    End Sub

    Private Sub btnKyoyu_Click(sender As Object, e As EventArgs) Handles btnKyoyu.Click

        ''DockにするとgroupBox内のレイアウトが崩れるため下記でリサイズを行う
        Dim rezaHeight As Integer = Me.m_kyoyuHeight - C_KYOYU_HEIGHT_CLOSE

        ' The action is chosen by the button's caption, so the caption is the only record of the
        ' state. Any other caption does nothing. Collapsing and expanding move by the same
        ' rezaHeight, so the layout returns to its start after each pair of clicks.
        If Me.btnKyoyu.Text = "非表示" Then
            '非表示にする場合
            Me.grpKyoyu.Height = C_KYOYU_HEIGHT_CLOSE
            ' With an expanded height of 120, rezaHeight is 100, so a print group at Top 300 moves
            ' to 200 and the form gets 100 pixels shorter.
            Me.grpPrint.Top = Me.grpPrint.Top - rezaHeight
            Me.Height = Me.Height - rezaHeight
            Me.btnKyoyu.Text = "表示"
        ElseIf Me.btnKyoyu.Text = "表示" Then
            '表示にする場合
            Me.grpKyoyu.Height = Me.m_kyoyuHeight
            Me.grpPrint.Top = Me.grpPrint.Top + rezaHeight
            Me.Height = Me.Height + rezaHeight
            Me.btnKyoyu.Text = "非表示"
        End If


    End Sub

End Class
