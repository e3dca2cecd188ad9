' Shows a modal dialog for editing three display and exclusion flags held in the shared condition
' object MDL_LG07_Main.m_Joken. The constructor copies the flags into checkboxes, records the
' designer height of the shared-settings group and then collapses that group. Confirming copies
' the checkboxes back, saves the shared settings and closes with OK. The toggle button expands or
' collapses the group and moves the controls below it. F5 and Escape act as confirm and cancel,
' and errors become a message naming the reporting class and method.
Option Explicit On
Public Class ScheduleDetailForm

    Private m_Height_Joken1 As Integer                                                          ' 共有設定エリア高さ（Designタブで調節されている）
    Private m_IsDispJoken1 As Boolean = False                                                   ' 共有設定エリアを表示するか（非表示の場合、高さを０する）

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        Call InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim wMsg As String = ""
        Try

            ' ショートカットキーの設定
            Call CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            ' 項目デフォルト値  ************
            If Me.InitControl(wMsg) < 0 Then
                ' InitControl has already filled wMsg through ByRef, so the Finally block still
                ' shows the error and sets Abort. The group then keeps its designer height.
                Exit Sub
            End If

            ' 共有エリアを表示
            m_Height_Joken1 = grpJoken1.Height
            DispJoken1(m_IsDispJoken1)

        Catch ex As Exception
            ' GetFrame(0) of a fresh StackTrace is the current method, so the message names this
            ' class and method rather than where the exception was thrown.
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            wMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString & vbCrLf & objFrame.GetMethod.Name

        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, "商品予定一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If

        End Try
    End Sub

#Region "ファンクションキー"

    ''' <summary>
    ''' KeyDownイベント
    ''' </summary>
    ''' <remarks>フォームキーイベント前処理</remarks>
    Private Sub ScheduleDetailForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' The keys are ignored while the active control's dropdown is open, so Escape and F5 reach
        ' the dropdown instead of closing the dialog. They are also ignored while the form is
        ' disabled.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = False AndAlso Me.Enabled Then
            ' ドロップダウンが閉じられていて、画面が有効な時

            Select Case e.KeyCode
                Case Keys.Escape
                    e.Handled = True

                    'キャンセルボタン押下
                    Call Me.btnCancel_Click(Nothing, Nothing)

                Case Keys.F5
                    e.Handled = True

                    '確定ボタン押下
                    Call Me.btnOk_Click(Nothing, Nothing)

            End Select

        End If
    End Sub


#End Region

#Region "確定ボタン押下"
    ''' <summary>
    ''' 確定ボタン押下
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim wMsg As String = ""
        Try
            ' The log is written before SetJoken runs, so it is recorded even when the save fails.
            FK01_WriteOpeLog("設定", "詳細設定の保存")

            ' On failure the dialog stays open, and the Finally block shows the message returned
            ' through wMsg.
            If Me.SetJoken(wMsg) < 0 Then
                Exit Sub
            End If

            ' m_Joken is already updated at this point. If this write throws, the message is
            ' shown, the dialog stays open, and the result is not set to OK.
            ForecastQueries.WriteUnyo_Kyoyu()
            Me.DialogResult = DialogResult.OK
            Me.Close()

        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            wMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString & vbCrLf & objFrame.GetMethod.Name

        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, "商品予定一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

#End Region

#Region "リスト項目のコントロール設定"
    ''' <summary>
    ''' 項目の初期化
    ''' </summary>
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer
        ' Starts as a failure code and becomes 0 only when every assignment completes. Callers
        ' treat any negative value as failure.
        Dim RtnCode As Integer = -255

        Try
            '------------------------------------------------------
            '  項目
            '------------------------------------------------------
            With MDL_LG07_Main.m_Joken
                chkHyoji_SeibiChu.Checked = .Hyoji_SeibiChu
                chkJogai_Hassei0.Checked = .Jogai_Hassei0
                chkJogai_All0.Checked = .Jogai_All0
            End With

            RtnCode = 0
        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString & vbCrLf & objFrame.GetMethod.Name

        End Try

        Return RtnCode
    End Function

    ''' <summary>
    ''' 項目のデータ型変換、セット
    ''' </summary>
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer
        ' If an exception occurs part way, the assignments already made to m_Joken remain in
        ' place.
        Dim RtnCode As Integer = -255

        Try
            With MDL_LG07_Main.m_Joken

                .Hyoji_SeibiChu = chkHyoji_SeibiChu.Checked
                .Jogai_Hassei0 = chkJogai_Hassei0.Checked
                .Jogai_All0 = chkJogai_All0.Checked

            End With

            RtnCode = 0

        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString & vbCrLf & objFrame.GetMethod.Name

        End Try

        Return RtnCode
    End Function

#End Region

    ''' <summary>
    ''' 共通設定の表示/非表示設定
    ''' </summary>
    ''' <remarks>共有の表示を制御</remarks>
    Private Sub btnKyouyu_Click(sender As Object, e As EventArgs) Handles btnKyouyu.Click
        ' 表示／非表示
        Call DispJoken1(Not m_IsDispJoken1)
    End Sub

    '------------------------------------------------
    ' 機能      : 共通設定の表示/非表示設定
    ' 返り値    : なし
    Private Sub DispJoken1(PI_IsDisp As Boolean)

        ' This is the distance between the expanded height and the collapsed height of 20. For
        ' example, 120 gives 100, so the form grows or shrinks by 100 and both lower groups move
        ' by 100.
        Dim iDiffH As Integer = m_Height_Joken1 - 20

        ' Each call shifts the layout, so it assumes PI_IsDisp is the opposite of the current
        ' state. The toggle passes Not m_IsDispJoken1, and the constructor passes False while the
        ' group is still at its designer height.
        If PI_IsDisp = True Then
            ' 表示する ************

            grpJoken1.Height = m_Height_Joken1

            btnKyouyu.Text = "非表示"

            'フォーム高さ戻す
            Me.Height = Me.Height + iDiffH

            '下のグループボックス表示
            grpJoken3.Location = New Point(grpJoken3.Location.X, grpJoken3.Location.Y + iDiffH)
            grpPrint.Location = New Point(grpPrint.Location.X, grpPrint.Location.Y + iDiffH)

            m_IsDispJoken1 = True

        Else
            ' 表示しない ************
            grpJoken1.Height = 20

            btnKyouyu.Text = "表示"

            'フォーム高さ戻す
            Me.Height = Me.Height - iDiffH

            '下のグループボックス表示
            grpJoken3.Location = New Point(grpJoken3.Location.X, grpJoken3.Location.Y - iDiffH)
            grpPrint.Location = New Point(grpPrint.Location.X, grpPrint.Location.Y - iDiffH)

            m_IsDispJoken1 = False

        End If
    End Sub

End Class
