' Shows a modeless progress window that lists one to eight named steps, marks the current step,
' and drives a progress bar as the caller reports work. The constructor checks the step list,
' hides the unused label slots and sets up the optional cancel button. Load shrinks the window to
' fit and places it. The caller then calls ShowProgress, SetBarValue or CountUp repeatedly; the
' first of these calls shows the window, and the caller polls CancelClicked to learn whether the
' user stopped.
Imports System.ComponentModel

Public Class FRM_COM09_001

    ''' <summary>
    ''' Caption of the message box shown when construction fails.
    ''' </summary>
    Private Const C_GAMEN_NAME As String = "処理中画面"

    Protected m_OwnerForm As Form = Nothing
    ''' <summary>
    ''' Holds one to eight entries and fixes how many step rows the mark loops and the height
    ''' calculation use.
    ''' </summary>
    Protected m_StepMsg() As String

    ''' <summary>
    ''' Set only by the cancel button; it is never reset, so one cancel stays visible through
    ''' CancelClicked for the life of the instance.
    ''' </summary>
    Protected m_CancelClicked As Boolean = False

#Region " Properties "

#Region " C：キャンセルされた "

    Public ReadOnly Property CancelClicked As Boolean
        Get
            Return m_CancelClicked
        End Get
    End Property

#End Region

#Region " C：進行ステップのメッセージ文言 "

    ''' <summary>
    ''' Each StepNText writes straight to its label, so text set on a slot beyond the constructor's
    ''' message count stays hidden.
    ''' </summary>
    Public Property Step0Text As String
        Get
            Return Me.lblMsg0.Text
        End Get
        Set(ByVal value As String)
            lblMsg0.Text = value
        End Set
    End Property
    Public Property Step1Text As String
        Get
            Return Me.lblMsg1.Text
        End Get
        Set(ByVal value As String)
            lblMsg1.Text = value
        End Set
    End Property
    Public Property Step2Text As String
        Get
            Return Me.lblMsg2.Text
        End Get
        Set(ByVal value As String)
            lblMsg2.Text = value
        End Set
    End Property
    Public Property Step3Text As String
        Get
            Return Me.lblMsg3.Text
        End Get
        Set(ByVal value As String)
            lblMsg3.Text = value
        End Set
    End Property
    Public Property Step4Text As String
        Get
            Return Me.lblMsg4.Text
        End Get
        Set(ByVal value As String)
            lblMsg4.Text = value
        End Set
    End Property
    Public Property Step5Text As String
        Get
            Return Me.lblMsg5.Text
        End Get
        Set(ByVal value As String)
            lblMsg5.Text = value
        End Set
    End Property
    Public Property Step6Text As String
        Get
            Return Me.lblMsg6.Text
        End Get
        Set(ByVal value As String)
            lblMsg6.Text = value
        End Set
    End Property
    Public Property Step7Text As String
        Get
            Return Me.lblMsg7.Text
        End Get
        Set(ByVal value As String)
            lblMsg7.Text = value
        End Set
    End Property

#End Region

#End Region

#Region " New "

    ''' <summary>
    ''' The step texts come as a ParamArray, so callers pass them inline, for example New
    ''' FRM_COM09_001(Me, True, "Read", "Check", "Write").
    ''' </summary>
    Public Sub New(ByRef PI_OwnerForm As Form, ByVal PI_AllowCancel As Boolean, ByVal ParamArray PI_StepMsg() As String)

        MyBase.New()
        Me.InitializeComponent()

        Dim WK_ErrMsg As String = ""

        Try
            ' 引数チェック：PI_StepMsg
            If PI_StepMsg.Length < 1 OrElse PI_StepMsg.Length > 8 Then
                WK_ErrMsg = "インスタンスの作成時に、処理中メッセージの文言の数が許容範囲を超えています。"
                ' Exit Try jumps straight to Finally, which reports WK_ErrMsg and marks the form
                ' Abort without configuring any labels.
                Exit Try
            End If
            ' メンバー設定
            m_StepMsg = PI_StepMsg

            m_OwnerForm = PI_OwnerForm
            ' Setting Owner keeps this window above the owner form while it is shown.
            Me.Owner = PI_OwnerForm

            ' キャンセルボタン：可否により状態を設定
            With Me.btnCancel
                ' When cancel is not allowed the button is both disabled and hidden.
                .Enabled = PI_AllowCancel
                .Visible = PI_AllowCancel
            End With

            ' デザイナでは上限だけ定義、ここで件数を設定
            With Me
                ' The labels are looked up by name, so the form must hold direct children named
                ' lblMark0 to lblMark7 and lblMsg0 to lblMsg7.
                For WK_Cnt As Integer = 0 To 7
                    ' With three messages, slots 0 to 2 get a hollow mark and their text, and
                    ' slots 3 to 7 are hidden.
                    If WK_Cnt <= m_StepMsg.Length - 1 Then
                        ' レコードがある分、マーク、メッセージ文言を設定
                        With .Controls("lblMark" & WK_Cnt)
                            .Text = "▽"
                            .ForeColor = Color.Black
                        End With
                        .Controls("lblMsg" & WK_Cnt).Text = m_StepMsg(WK_Cnt)
                    Else
                        ' レコードがない分、マーク等非表示
                        .Controls("lblMark" & WK_Cnt).Visible = False
                        .Controls("lblMsg" & WK_Cnt).Visible = False
                    End If
                Next
            End With

        Catch ex As Exception
            ' Frame 0 is this constructor, so the message names the form type and the method where
            ' the exception was caught.
            Dim WK_StackFrm As StackFrame = New StackTrace().GetFrame(0)
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & WK_StackFrm.GetMethod.ReflectedType.ToString & vbCrLf _
                      & WK_StackFrm.GetMethod.Name

        Finally
            ' 引数チェック等NGの場合はその旨をメッセージに表示、全部閉じる
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, C_GAMEN_NAME, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort signals failure to a caller that checks DialogResult after construction.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

#End Region

#Region " フォームロード "

    Private Sub FRM_COM09_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' フォームサイズ再設定（初期表示の上限数が８件）
        With Me
            ' Each unused slot removes 20 pixels; with three messages the form loses 20 * (8 - 3)
            ' = 100 pixels.
            .Height = .Height - (20 * (8 - m_StepMsg.Length))
        End With

        If m_OwnerForm Is Nothing Then
            Me.StartPosition = FormStartPosition.CenterScreen
        Else
            Me.StartPosition = FormStartPosition.Manual
            ' Manual start position lets the owner-relative location set here take effect.
            Com09.LocateForm_CenterParent(Me, m_OwnerForm)
        End If
    End Sub

#End Region

#Region " キャンセル押下時 "

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_CancelClicked = True
        ' Hiding rather than closing keeps the instance alive so the caller can still read
        ' CancelClicked.
        Me.Hide()
    End Sub

#End Region

#Region " 中断 "

    ''' <summary>
    ''' 指定されたステップ進捗を表示
    ''' </summary>
    ''' <param name="PI_StepNo">現在の進行ステップ番号。</param>
    ''' <param name="PI_Cnt">処理済みのデータ件数。</param>
    ''' <param name="PI_MaxCnt">更新を行う処理中のデータ件数。0以下の場合進捗バーの上限は変更なし</param>
    Public Sub ShowProgress(ByVal PI_StepNo As Integer, ByVal PI_Cnt As Integer, ByVal PI_MaxCnt As Integer)

        Dim WK_Cnt As Integer

        With Me
            ' ステップチェックマーク更新
            For WK_Cnt = 0 To m_StepMsg.Length - 1
                With .Controls("lblMark" & WK_Cnt)
                    If WK_Cnt < PI_StepNo Then
                        .Text = "▼"
                        .ForeColor = Color.Black
                    ElseIf WK_Cnt = PI_StepNo Then
                        .Text = "▼"
                        .ForeColor = Color.Red
                    Else
                        .Text = "▽"
                        .ForeColor = Color.Black
                    End If
                End With
            Next
            ' 進捗バーの設定
            With .ProgressBar1
                ' A PI_MaxCnt of 0 or less keeps the previous Maximum. The comparison below
                ' uses the bar's Maximum, so the count is measured against that.
                If PI_MaxCnt > 0 Then .Maximum = PI_MaxCnt
                ' The count is clamped to the bar's range; with Maximum 50, a count of 70 shows 50
                ' and a count of -3 shows 0.
                If PI_Cnt < 0 Then
                    .Value = 0
                ElseIf PI_Cnt > .Maximum Then
                    .Value = .Maximum
                Else
                    .Value = PI_Cnt
                End If
            End With
            ' 表示が終わっていない場合は、オーナーを指定して表示
            If .Visible = True Then
                .Refresh()
            ElseIf m_OwnerForm Is Nothing = False Then
                .Show(m_OwnerForm)
            End If
        End With

    End Sub

    ''' <summary>
    ''' 外部から現在のバー（メーター）の値を直接設定
    ''' </summary>
    ''' <param name="Max">バー（メーター）の最大値を指定</param>
    ''' <param name="Min">バー（メーター）の最小値を指定</param>
    ''' <param name="Value">バー（メーター）の値を指定</param>
    Public Sub SetBarValue(ByVal Max As Integer, Optional ByVal Min As Integer = 0, Optional ByVal Value As Integer = 0)

        With Me.ProgressBar1
            ' ProgressBar throws if Value lies outside Minimum..Maximum, so callers must pass a
            ' Value within Min and Max.
            .Maximum = Max
            .Minimum = Min
            .Value = Value
        End With
        If Me.Visible = True Then
            Me.Refresh()
        ElseIf m_OwnerForm Is Nothing = False Then
            Me.Show(m_OwnerForm)
        End If
    End Sub

    ''' <summary>
    ''' 指定されたステップ進捗を表示
    ''' </summary>
    ''' <param name="PI_StepNo">現在の進行ステップ番号。</param>
    ''' <remarks>進捗バーは1ずつカウントアップ</remarks>
    Public Sub CountUp(Optional ByVal PI_StepNo As Integer = 0)

        ' With the default step 0, the first row is marked current and every other row is hollow.
        Dim WK_Cnt As Integer

        With Me
            ' ステップチェックマーク更新
            For WK_Cnt = 0 To m_StepMsg.Length - 1
                With .Controls("lblMark" & WK_Cnt)
                    If WK_Cnt < PI_StepNo Then
                        .Text = "▼"
                        .ForeColor = Color.Black
                    ElseIf WK_Cnt = PI_StepNo Then
                        .Text = "▼"
                        .ForeColor = Color.Red
                    Else
                        .Text = "▽"
                        .ForeColor = Color.Black
                    End If
                End With
            Next
            ' 進捗バーをカウントアップ
            With .ProgressBar1
                ' The bar stops at Maximum, so extra calls leave it full instead of throwing.
                If .Value < .Maximum Then .Value += 1
            End With
            ' 表示が終わっていない場合は、オーナーを指定して表示
            If .Visible = True Then
                .Refresh()
            ElseIf m_OwnerForm Is Nothing = False Then
                .Show(m_OwnerForm)
            End If
        End With
    End Sub

#End Region

End Class
