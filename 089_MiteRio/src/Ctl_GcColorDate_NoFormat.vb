' A date entry box built on GcDateTime that keeps the base field layout and adds the shared
' colors, a date range that can be set, and an option to pass arrow keys to outside code as an
' event. Both constructors call initializeCollections, which loads the CtlDef colors and registers
' m_invalidRange and m_valueProcess with the validator for this control. When orgDisableArrowKeys
' is True, PreProcessMessage always takes Up and Down, and takes Left and Right only at the ends
' of the text. In each of those cases it raises KeyDownArrow and consumes the key. The handlers
' change between the focus, unfocus and locked colors.
Option Strict On
Public Class Ctl_GcColorDate_NoFormat
    Inherits GrapeCity.Win.Editors.GcDateTime

#Region " コンストラクタ "
    Public Sub New()
        ' プロパティを初期化するメソッドを呼ぶ
        Call initializeCollections()
    End Sub

    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyBase.New(container)

        ' プロパティを初期化するメソッドを呼ぶ
        Call initializeCollections()
    End Sub

    ''' <summary>
    ''' Nothing here clears or rebuilds Fields, DisplayFields or SideButtons, so the base control's
    ''' own layout and buttons stay in use.
    ''' </summary>
    Private Sub initializeCollections()
        'メンバー変数の値を設定
        m_fucusForeColor = CtlDef.fucusForeColor
        m_fucusBackColor = CtlDef.fucusBackColor
        m_unfucusForeColor = CtlDef.unfucusForeColor
        m_unfucusBackColor = CtlDef.unfucusBackColor
        m_lockedForeColor = CtlDef.lockedForeColor
        m_lockedBackColor = CtlDef.lockedBackColor

        '高さを19にする（標準は20）
        Me.Height = 19

        '文字が左端に寄るよう設定
        Me.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft

        'IME無効
        Me.ImeMode = System.Windows.Forms.ImeMode.Disable

        ''入力済みのフィールドは"_"で表示しない
        Me.PromptChar = Chr(0)

        'キーマンでも改行を受け付けないor改行に入力を許さない
        Me.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut

        'フラットスタイル
        Me.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat

        'バリデータ初期設定
        Me.m_valueProcess.ValueProcessOption = GrapeCity.Win.Editors.ValueProcessOption.SetNull
        '不正な値を無効にする

        '入力日付チェック処理
        With Me.m_validater.GetValidateItems(Me)
            ' This registers the range check for this control. orgMinValue and orgMaxValue later
            ' edit this same m_invalidRange field.
            .AddRange(New Object() {Me.m_invalidRange})
        End With

        '検証不可処理
        With Me.m_validater.GetValidateActions(Me)
            ' This attaches m_valueProcess as the action for a failed check. It uses the SetNull
            ' option chosen above until orgInvalidValueAction changes it.
            .AddRange(New GrapeCity.Win.Editors.ValidateAction() {Me.m_valueProcess})
        End With

    End Sub
#End Region

#Region " インスタンス変数 "
    '----------------
    'メンバー変数定義
    '----------------
    'Focus色
    Protected m_fucusForeColor As Color
    Protected m_fucusBackColor As Color

    'Unfocus色
    Protected m_unfucusForeColor As Color
    Protected m_unfucusBackColor As Color

    'Lock状態の色
    Protected m_lockedForeColor As Color
    Protected m_lockedBackColor As Color

    'バリデーション
    Protected m_validater As New GrapeCity.Win.Editors.GcDateTimeValidator
    '入力可能日付
    Protected m_invalidRange As New GrapeCity.Win.Editors.GcDateTimeValidator.InvalidRange
    '検証不可処理
    Protected m_valueProcess As New GrapeCity.Win.Editors.ValueProcess
#End Region

#Region "　イベント宣言 "
    '↑キーDownイベント
    Public Event KeyDownArrow(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
#End Region

#Region "　イベント発生処理 "
    ''' <summary>
    ''' This is the Win32 key-down message ID, which PreProcessMessage compares with msg.Msg.
    ''' </summary>
    Private Const WM_KEYDOWN As Integer = &H100
    ''' <summary>
    ''' This is public, so outside code can also raise KeyDownArrow. The event arguments carry only
    ''' the key code passed in.
    ''' </summary>
    Public Sub RaiseEvent_KeyDownArrow(ByVal PI_KeyCode As Keys)
        Dim evt_p As New System.Windows.Forms.KeyEventArgs(PI_KeyCode)
        RaiseEvent KeyDownArrow(Me, evt_p)
    End Sub
#End Region

#Region " プロパティ "
    '----------------------------------
    '最大日付プロパティ設定
    '----------------------------------
    ''' <summary>
    ''' 最大日付
    ''' </summary>
    ''' <value></value>
    ''' -----------------------------------------------------------------------------------------------
    ''' <remarks></remarks>
    ''' <create history="2012/02/13">
    ''' </create>
    ''' -----------------------------------------------------------------------------------------------
    Public Property orgMaxValue() As String
        Get
            'MaxValue（DateTime）をString型の(yyyy/MM/dd)に変更
            Return Me.m_invalidRange.MaxValue.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        End Get
        Set(value As String)
            If IsDate(value) = True Then
                '日付に変換し時間もセットしてDateTime型に変換
                Dim dateValue As Date = CDate(value)
                ' A string that is not a date is ignored and the old maximum stays. An accepted
                ' date gets 23:59:59 so the final day is fully allowed; for example, a value with
                ' 14:00 becomes 23:59:59 of that day.
                Me.m_invalidRange.MaxValue = New DateTime(dateValue.Year, dateValue.Month, dateValue.Day, 23, 59, 59)
            End If
        End Set
    End Property

    '----------------------------------
    '最小日付プロパティ設定
    '----------------------------------
    ''' <summary>
    ''' 最小日付
    ''' </summary>
    ''' <value></value>
    ''' -----------------------------------------------------------------------------------------------
    ''' <remarks></remarks>
    ''' <create history="2012/02/13">
    ''' </create>
    ''' -----------------------------------------------------------------------------------------------
    Public Property orgMinValue() As String
        Get
            'MinValue（DateTime）をString型の(yyyy/MM/dd)に変更
            Return Me.m_invalidRange.MinValue.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        End Get
        Set(value As String)
            If IsDate(value) = True Then
                '日付に変換し時間もセットしてDateTime型に変換
                Dim dateValue As Date = CDate(value)
                ' The minimum is set to 00:00:00, so every time on the first allowed date passes.
                ' A rejected string leaves the previous minimum.
                Me.m_invalidRange.MinValue = New DateTime(dateValue.Year, dateValue.Month, dateValue.Day, 0, 0, 0)
            End If
        End Set
    End Property

    '----------------------------------
    '不正な値の処理プロパティ設定
    '----------------------------------
    ''' <summary>
    ''' 不正な値の処理
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    ''' -----------------------------------------------------------------------------------------------
    ''' <create history="2012/02/13">
    ''' </create>
    ''' -----------------------------------------------------------------------------------------------
    Public Property orgInvalidValueAction() As GrapeCity.Win.Editors.ValueProcessOption
        Get
            Return Me.m_valueProcess.ValueProcessOption
        End Get
        Set(value As GrapeCity.Win.Editors.ValueProcessOption)
            ' This sets the option on the action registered in initializeCollections, so it
            ' changes what a failed range check does from then on.
            Me.m_valueProcess.ValueProcessOption = value
        End Set
    End Property
    '----------------------------------
    '矢印キー処理の禁止プロパティ設定
    '----------------------------------
    ''' <summary>
    ''' 矢印キー処理の禁止
    ''' </summary>
    ''' <value></value>
    ''' -----------------------------------------------------------------------------------------------
    ''' <remarks></remarks>
    ''' <create history="2013/10/08">
    ''' </create>
    ''' -----------------------------------------------------------------------------------------------
    Public Property orgDisableArrowKeys() As Boolean
        Get
            ' Only PreProcessMessage reads this flag, so a change takes effect with the next
            ' key-down message.
            Return m_disableArrowKeys
        End Get
        Set(value As Boolean)
            m_disableArrowKeys = value
        End Set
    End Property
    ''' <summary>
    ''' The flag is False by default, so arrow keys go to the base control unless a caller sets
    ''' orgDisableArrowKeys.
    ''' </summary>
    Protected m_disableArrowKeys As Boolean = False
#End Region

#Region " イベント処理 "
    ''' <summary>
    ''' Colors change only when the control is editable. A read-only control keeps the locked
    ''' colors.
    ''' </summary>
    Private Sub Ctl_ColorDate_Enter(sender As Object, e As EventArgs) Handles Me.Enter

        '-----------------------
        '入室
        '-----------------------
        If Not Me.ReadOnly Then
            Me.ForeColor = m_fucusForeColor
            Me.BackColor = m_fucusBackColor
        Else
        End If

    End Sub

    ''' <summary>
    ''' When leaving, an editable control returns to the unfocus colors and a read-only one keeps
    ''' the locked colors.
    ''' </summary>
    Private Sub Ctl_ColorDate_Leave(sender As Object, e As EventArgs) Handles Me.Leave

        '-----------------------
        '退室
        '-----------------------
        If Not Me.ReadOnly Then
            Me.ForeColor = m_unfucusForeColor
            Me.BackColor = m_unfucusBackColor
        Else
        End If

    End Sub

    Private Sub Ctl_ColorDate_ReadOnlyChanged(sender As Object, e As EventArgs) Handles Me.ReadOnlyChanged

        '----------------------------------------------
        '読込専用かどうでチェックを宣言し実行処理を分ける
        '----------------------------------------------
        Dim i As Integer

        With Me
            ' When read-only, every side button is disabled and the locked colors are applied.
            ' TabStop is not changed in either branch.
            If .ReadOnly Then
                For i = 0 To .SideButtons.Count - 1
                    .SideButtons(i).Enabled = False
                Next
                .ForeColor = m_lockedForeColor
                .BackColor = m_lockedBackColor
            Else
                For i = 0 To .SideButtons.Count - 1
                    .SideButtons(i).Enabled = True
                Next
                ' On becoming editable, the colors are chosen from the current focus, because
                ' Enter and Leave made no color change while the control was locked.
                If .Focused Then
                    .ForeColor = m_fucusForeColor
                    .BackColor = m_fucusBackColor
                Else
                    .ForeColor = m_unfucusForeColor
                    .BackColor = m_unfucusBackColor
                End If

            End If
        End With
    End Sub
#End Region

#Region " オーバーライド関数 "
    ''' <summary>
    ''' This runs before the control handles a key. Returning True marks the message as consumed so
    ''' the base editor never sees it.
    ''' </summary>
    Public Overrides Function PreProcessMessage(ByRef msg As System.Windows.Forms.Message) As Boolean

        'キーダウンメッセージのとき
        If m_disableArrowKeys AndAlso (msg.Msg = WM_KEYDOWN) Then
            ' Masking WParam with Keys.KeyCode keeps only the key-code bits, so the comparisons
            ' below match Up, Down, Left and Right whatever modifier keys are held.
            Dim keyCode As Keys = CType(CInt(msg.WParam) And Keys.KeyCode, Keys)

            If keyCode = Keys.Up OrElse keyCode = Keys.Down Then
                'カーソルキー押下の通知
                RaiseEvent_KeyDownArrow(keyCode)
                ' Up and Down are consumed whenever this mode is on, wherever the caret is, and go
                ' only to KeyDownArrow handlers.
                Return True   'falseにするとデフォルト動作が行われる

            ElseIf keyCode = Keys.Right Then
                '末尾へカーソルが進められないときは、カーソルキーとして利用できるように
                If (Me.SelectionLength = 0 And Me.SelectionStart = Me.TextLength) Then

                    'カーソルキー押下の通知
                    RaiseEvent_KeyDownArrow(keyCode)
                    ' This is reached only for Right with no selection and the caret at the end,
                    ' for example TextLength 10, SelectionStart 10, SelectionLength 0. Otherwise
                    ' Right falls through and moves the caret as usual.
                    Return True   'falseにするとデフォルト動作が行われる

                End If

            ElseIf keyCode = Keys.Left Then
                '先頭へカーソルが進められないときは、カーソルキーとして利用できるように
                If (Me.SelectionLength = 0 And Me.SelectionStart = 0) Then
                    'カーソルキー押下の通知
                    RaiseEvent_KeyDownArrow(keyCode)
                    ' Left is consumed only at SelectionStart 0 with no selection. Any selection,
                    ' even one starting at 0, leaves the key to the base control.
                    Return True   'falseにするとデフォルト動作が行われる
                End If

            End If
        End If

        ' All other cases, including Left or Right away from the ends of the text and every key
        ' when the flag is False, get the base control's normal handling.
        Return MyBase.PreProcessMessage(msg)
    End Function
#End Region

End Class
