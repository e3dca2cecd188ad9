' Two GrapeCity editor subclasses, one numeric and one text, share the same setup. Each copies six
' colors from CtlDef when it is built, fixes its height at 19 and cuts line breaks. It then swaps
' those colors as focus and read-only state change. The numeric box also registers a range check
' and a value-process action with a validator, so out-of-range input is forced into the range when
' it is validated. It builds its edit and display formats on request, and when arrow keys are
' disabled it reports Up/Down and edge Left/Right presses through KeyDownArrow instead of acting
' on them. The text box turns away any edit whose result contains an ASCII single quote.
Imports FarPoint.Win
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields

''' <summary>Ctl_GcColorNumオブジェクトの継承元となるクラスです。</summary>
Public Class Ctl_GcColorNum
    Inherits GrapeCity.Win.Editors.GcNumber

    ''' <summary>
    ''' Win32 key-down message id; PreProcessMessage compares incoming messages against it.
    ''' </summary>
    Private Const WM_KEYDOWN As Integer = &H100

#Region "イベント定義"
    'イベント定義
    Public Event KeyDownArrow(ByVal sender As Object, ByVal e As KeyEventArgs)
    'イベント実装
    Public Sub RaiseEvent_KeyDownArrow(ByVal PI_KeyCode As Keys)
        ' Public, so outside code can raise the same notification that PreProcessMessage raises
        ' for intercepted arrow keys.
        RaiseEvent KeyDownArrow(Me, New KeyEventArgs(PI_KeyCode))
    End Sub
#End Region

    'フォーカスあり背景色、文字色
    Protected m_fucusForeColor As Color
    Protected m_fucusBackColor As Color
    'フォーカスなし背景色、文字色
    Protected m_unfucusForeColor As Color
    Protected m_unfucusBackColor As Color
    'ロック状態背景色、文字色
    Protected m_lockedForeColor As Color
    Protected m_lockedBackColor As Color
    '上下矢印キー無効化フラグ
    Protected m_disableArrowKeys As Boolean = False

    ''' <summary>
    ''' For this control, initializeCollections registers m_invalidRange as the validate item and
    ''' m_valueProcess as the action. The range and option properties below edit these same
    ''' instances, so new values take effect without registering again.
    ''' </summary>
    Protected m_validater As GcNumberValidator = New GrapeCity.Win.Editors.GcNumberValidator
    Protected m_invalidRange As GcNumberValidator.InvalidRange = New GcNumberValidator.InvalidRange
    Protected m_valueProcess As ValueProcess = New ValueProcess

#Region "メソッドラッパープロパティ"
    ''' <summary>入力可能な最大値を取得／設定します。</summary>
    Public Property orgMaxValue As Decimal
        Get
            ' No check is made that MaxValue stays at or above orgMinValue; callers must keep the
            ' pair consistent.
            Return Me.m_invalidRange.MaxValue
        End Get
        Set(ByVal value As Decimal)
            Me.m_invalidRange.MaxValue = value
        End Set
    End Property

    ''' <summary>入力可能な最小値を取得／設定します。</summary>
    Public Property orgMinValue As Decimal
        Get
            Return Me.m_invalidRange.MinValue
        End Get
        Set(ByVal value As Decimal)
            Me.m_invalidRange.MinValue = value
        End Set
    End Property

    ''' <summary> オブジェクトに対してOnValueProcessが実行された場合の、値の処理方法を取得／設定します。</summary>
    Public Property orgInvalidValueAction As ValueProcessOption
        Get
            ' Defaults to SetMaximumMinimum, which initializeCollections assigns.
            Return Me.m_valueProcess.ValueProcessOption
        End Get
        Set(ByVal value As ValueProcessOption)
            Me.m_valueProcess.ValueProcessOption = value
        End Set
    End Property
#End Region

    ''' <summary>整数部の入力可能の連続した数字の桁数を返します。</summary>
    Public ReadOnly Property orgInputIntKeta() As Integer
        Get
            ' Holds whatever SetInputFields last set for the integer part.
            Return Me.Fields.IntegerPart.MaxDigits
        End Get
    End Property

    ''' <summary>小数部の入力可能の連続した数字の桁数を返します。</summary>
    Public ReadOnly Property orgInputDecKeta() As Integer
        Get
            Return Me.Fields.DecimalPart.MaxDigits
        End Get
    End Property

    ''' <summary>小数部の表示可能の連続した数字の桁数を返します。</summary>
    Public ReadOnly Property orgDisplayDecKeta() As Integer
        Get
            Dim PL_objFiled As GrapeCity.Win.Editors.Fields.NumberDecimalPartDisplayField

            ' Finds the field by the name "小数部分", which SetDisplayFields assigns. If the display
            ' fields were built some other way and the lookup yields Nothing, the property reports
            ' 0.
            PL_objFiled = CType(Me.DisplayFields("小数部分"), GrapeCity.Win.Editors.Fields.NumberDecimalPartDisplayField)

            'nothingなら0を返す
            If PL_objFiled Is Nothing Then Return 0
            Return PL_objFiled.MaxDigits
        End Get
    End Property

    ''' <summary>上下矢印キーを利用した数値の増減を無効にします。</summary>
    Public Property orgDisableArrowKeys() As Boolean
        Get
            Return Me.m_disableArrowKeys
        End Get
        Set(ByVal value As Boolean)
            Me.m_disableArrowKeys = value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
        ' Runs after the base constructor so these defaults replace the base control's own
        ' defaults; both constructors share it.
        Call Me.initializeCollections()
    End Sub

    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyBase.New(container)
        Call Me.initializeCollections()
    End Sub

    ''' <summary>
    ''' The colors are read once here, so an existing control keeps the values CtlDef held at
    ''' construction.
    ''' </summary>
    Private Sub initializeCollections()
        Me.m_fucusForeColor = CtlDef.fucusForeColor
        Me.m_fucusBackColor = CtlDef.fucusBackColor
        Me.m_unfucusForeColor = CtlDef.unfucusForeColor
        Me.m_unfucusBackColor = CtlDef.unfucusBackColor
        Me.m_lockedForeColor = CtlDef.lockedForeColor
        Me.m_lockedBackColor = CtlDef.lockedBackColor

        'ｺﾝﾄﾛｰﾙの高さ固定
        Me.Height = 19
        '入力された文字列をハイライト表示にする
        Me.HighlightText = True
        '表示にて右寄せ設定
        Me.ContentAlignment = ContentAlignment.MiddleRight
        '改行不許可
        Me.AcceptsCrLf = CrLfMode.Cut
        'フラットスタイル
        Me.FlatStyle = FlatStyleEx.Popup
        '有効範囲を超える入力があった場合は値を反映する
        Me.m_valueProcess.ValueProcessOption = ValueProcessOption.SetMaximumMinimum

        'フォーカスを失ったときに値（実数値）を検証するイベントを発生する
        '(OnValueProcessイベントで検証に失敗した場合、値の処理方法にしたがって、"エラーが発生した場合の動作"を反映する)
        '( 値はOnValueProcessイベントで検証されます)
        Dim PL_validateItem As GrapeCity.Win.Editors.Validator(Of GrapeCity.Win.Editors.GcNumber).ValidateItemCollection
        ' Validate items and actions are kept per control, so each instance gets its own range and
        ' action.
        PL_validateItem = Me.m_validater.GetValidateItems(Me)
        PL_validateItem.AddRange(New Object() {Me.m_invalidRange})
        ' When the range item fails during validation, this action applies ValueProcessOption to
        ' the value, for example clamping 150 to a MaxValue of 100.
        Me.m_validater.GetValidateActions(Me).AddRange(New ValidateAction() {m_valueProcess})
    End Sub

#Region "フォーカスイベント"
    ''' <summary>Focusを取得した際にオブジェクトの色を変える</summary>
    Private Sub Ctl_ColorNum_Enter(sender As Object, e As EventArgs) Handles Me.Enter
        '入力可能な状態ならFocus色を変える
        If Me.ReadOnly = False Then
            Me.ForeColor = Me.m_fucusForeColor
            Me.BackColor = Me.m_fucusBackColor
        End If
    End Sub

    ''' <summary>Focusを失った時の色に変える</summary>
    Private Sub Ctl_ColorNum_Leave(sender As Object, e As EventArgs) Handles Me.Leave
        '入力可能な状態ならFocus色を変える
        If Me.ReadOnly = False Then
            Me.ForeColor = Me.m_unfucusForeColor
            Me.BackColor = Me.m_unfucusBackColor
        End If
    End Sub

    '入力可/不可が切り替えられた時にｺﾝﾄﾛｰﾙの色を適切な値に変える
    Private Sub Ctl_ColorNum_ReadOnlyChanged(sender As Object, e As EventArgs) Handles Me.ReadOnlyChanged
        With Me

            ' Locking disables every side button and applies the locked colors; unlocking
            ' re-enables the buttons.
            If (.ReadOnly) Then
                Dim i As Integer
                For i = 0 To .SideButtons.Count - 1
                    .SideButtons(i).Enabled = False
                Next
                Me.ForeColor = m_lockedForeColor
                Me.BackColor = m_lockedBackColor
            Else
                Dim i As Integer
                For i = 0 To .SideButtons.Count - 1
                    .SideButtons(i).Enabled = True
                Next

                ' Unlocking while the control has focus uses the focus colors; otherwise it falls
                ' back to the unfocused pair, matching what Enter or Leave would have set.
                If (Me.Focused) Then
                    Me.ForeColor = Me.m_fucusForeColor
                    Me.BackColor = Me.m_fucusBackColor
                Else
                    Me.ForeColor = Me.m_unfucusForeColor
                    Me.BackColor = Me.m_unfucusBackColor
                End If

            End If

        End With
    End Sub
#End Region

#Region "桁数設定"

    ''' <summary>入力フォーマットを指定した書式に設定します</summary>
    ''' <param name="PI_IntegerPartMaxKeta">整数の最大桁数</param>
    ''' <param name="PI_DecimalPartMaxKeta">小数の最大桁数</param>
    ''' <param name="PI_KetaKugiri">整数部分の桁区切りコード(指定すると[,]が入ります)</param>
    Public Sub SetInputFields(ByVal PI_IntegerPartMaxKeta As Integer, ByVal PI_DecimalPartMaxKeta As Integer, Optional ByVal PI_KetaKugiri As String = "")
        'Fieldあるいはフィールドコレクション作成
        Dim PL_Fields As GrapeCity.Win.Editors.Fields.NumberFields = Me.Fields

        '整数部分の入力桁数最大値
        PL_Fields.IntegerPart.MaxDigits = PI_IntegerPartMaxKeta
        '整数部分入力桁数最小値
        PL_Fields.IntegerPart.MinDigits = 1

        '整数部分の桁区切り
        If PI_KetaKugiri.Length > 0 Then
            ' Only the first character is used, so ",." groups with ','. An empty string clears
            ' the separator.
            PL_Fields.IntegerPart.GroupSeparator = CChar(PI_KetaKugiri(0))
        Else
            PL_Fields.IntegerPart.GroupSeparator = Nothing
        End If

        '小数部分の入力桁数最小値
        PL_Fields.DecimalPart.MinDigits = 0
        '小数部分の入力桁数最大値
        PL_Fields.DecimalPart.MaxDigits = PI_DecimalPartMaxKeta
        '小数部分の入力桁数最小値
        PL_Fields.DecimalPart.MinDigits = PI_DecimalPartMaxKeta
    End Sub

    ''' <summary>入力フォーマットと、書式に設定します</summary>
    ''' <param name="PI_DecimalPartMaxKeta">小数の最大桁数</param>
    ''' <param name="PI_KetaKugiri">整数部分の桁区切りコード(指定すると[,]が入ります)</param>
    Public Sub SetDisplayFields(ByVal PI_DecimalPartMaxKeta As Integer, Optional ByVal PI_KetaKugiri As String = ",")
        'Fieldあるいはフィールドコレクション作成
        Dim PL_displayFieldCollection As GrapeCity.Win.Editors.Fields.NumberDisplayFieldCollection = Me.DisplayFields
        'クリア
        PL_displayFieldCollection.Clear()

        'フィールドオブジェクト生成
        Dim PL_signDisplayField As GrapeCity.Win.Editors.Fields.NumberSignDisplayField
        Dim PL_integerPartDisplayField As GrapeCity.Win.Editors.Fields.NumberIntegerPartDisplayField
        Dim PL_decimalSeparatorDisplayField As GrapeCity.Win.Editors.Fields.NumberDecimalSeparatorDisplayField
        Dim PL_decimalPartDisplayField As GrapeCity.Win.Editors.Fields.NumberDecimalPartDisplayField

        '符号
        PL_signDisplayField = New GrapeCity.Win.Editors.Fields.NumberSignDisplayField("", "-")
        PL_signDisplayField.Name = "符号部分"
        PL_displayFieldCollection.Add(PL_signDisplayField)

        '整数部分
        PL_integerPartDisplayField = New GrapeCity.Win.Editors.Fields.NumberIntegerPartDisplayField()
        PL_integerPartDisplayField.Name = "整数部分"
        If PI_KetaKugiri.Length > 0 Then
            ' The default "," groups the display unless the caller passes "".
            PL_integerPartDisplayField.GroupSeparator = PI_KetaKugiri(0)
        Else
            PL_integerPartDisplayField.GroupSeparator = Nothing
        End If
        PL_displayFieldCollection.Add(PL_integerPartDisplayField)

        '小数点
        PL_decimalSeparatorDisplayField = New GrapeCity.Win.Editors.Fields.NumberDecimalSeparatorDisplayField()
        PL_decimalSeparatorDisplayField.Name = "小数点"
        PL_displayFieldCollection.Add(PL_decimalSeparatorDisplayField)

        '小数部分
        PL_decimalPartDisplayField = New GrapeCity.Win.Editors.Fields.NumberDecimalPartDisplayField()
        PL_decimalPartDisplayField.Name = "小数部分"
        '表示最大桁数
        PL_decimalPartDisplayField.MaxDigits = PI_DecimalPartMaxKeta
        '表示最小桁数
        PL_decimalPartDisplayField.MinDigits = PI_DecimalPartMaxKeta
        PL_displayFieldCollection.Add(PL_decimalPartDisplayField)
    End Sub
#End Region

#Region "矢印キー制御"
    ''' <summary>矢印キー無効時は、矢印キーの押下をイベントとして通知します。</summary>
    Public Overrides Function PreProcessMessage(ByRef msg As Message) As Boolean
        ' Interception happens only when the flag is set and the message is a key-down; everything
        ' else goes straight to the base class.
        If Me.m_disableArrowKeys AndAlso msg.Msg = WM_KEYDOWN Then
            ' The key code is the low 16 bits of WParam.
            Dim PL_keyCode As Keys = CType(CInt(msg.WParam) And &HFFFF, Keys)

            '上下矢印キー
            If PL_keyCode = Keys.Up OrElse PL_keyCode = Keys.Down Then
                Call Me.RaiseEvent_KeyDownArrow(PL_keyCode)
                Return True
            End If

            If PL_keyCode = Keys.Right Then
                'カーソルが末尾にある場合
                If Me.SelectionLength = 0 And Me.SelectionStart = Me.TextLength Then
                    Call Me.RaiseEvent_KeyDownArrow(PL_keyCode)
                    Return True
                End If
            ElseIf PL_keyCode = Keys.Left AndAlso (Me.SelectionLength = 0 And Me.SelectionStart = 0) Then
                'カーソルが先頭にある場合
                Call Me.RaiseEvent_KeyDownArrow(PL_keyCode)
                Return True
            End If
        End If

        ' Returning True above marks the message handled; every other message takes the normal
        ' base path.
        Return MyBase.PreProcessMessage(msg)
    End Function
#End Region

End Class

''' <summary>Ctl_GcColorTextオブジェクトの継承元となるクラスです。</summary>
Public Class Ctl_GcColorText
    Inherits GrapeCity.Win.Editors.GcTextBox
    'フォーカスあり背景色、文字色
    Protected m_fucusForeColor As Color
    Protected m_fucusBackColor As Color
    'フォーカスなし背景色、文字色
    Protected m_unfucusForeColor As Color
    Protected m_unfucusBackColor As Color
    'ロック状態背景色、文字色
    Protected m_lockedForeColor As Color
    Protected m_lockedBackColor As Color

    Protected m_GcShortcut As GcShortcut = New GrapeCity.Win.Editors.GcShortcut()

    Public Sub New()
        MyBase.New()

        '初期処理する
        Me.initializeCollections()
    End Sub

    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyBase.New(container)

        '初期処理する
        Me.initializeCollections()
    End Sub

    ''' <summary>
    ''' Same color and style setup as the numeric box, plus text-specific limits.
    ''' </summary>
    Private Sub initializeCollections()
        Me.m_fucusForeColor = CtlDef.fucusForeColor
        Me.m_fucusBackColor = CtlDef.fucusBackColor
        Me.m_unfucusForeColor = CtlDef.unfucusForeColor
        Me.m_unfucusBackColor = CtlDef.unfucusBackColor
        Me.m_lockedForeColor = CtlDef.lockedForeColor
        Me.m_lockedBackColor = CtlDef.lockedBackColor

        'ｺﾝﾄﾛｰﾙの高さ固定
        Me.Height = 19
        '入力された文字列をハイライト表示にする
        HighlightText = True
        '表示にて左寄せ設定
        ContentAlignment = ContentAlignment.MiddleLeft
        '最大文字数の単位をバイトに変更
        MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        ' Ellipsisプロパティの設定
        Me.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        '改行不許可設定
        Me.AcceptsCrLf = CrLfMode.Cut
        'フラットスタイル
        Me.FlatStyle = FlatStyleEx.Popup
        'タブは不許可
        Me.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        'ドロップインアクションに関する設定
        DropDown.AllowDrop = False

    End Sub

#Region "フォーカスイベント"
    ''' <summary>Focusを取得した際にオブジェクトの色を変える</summary>
    Private Sub Ctl_ColorText_Enter(sender As Object, e As EventArgs) Handles Me.Enter
        '入力可能な状態ならFocus色を変える
        If Me.ReadOnly = False Then
            Me.ForeColor = Me.m_fucusForeColor
            Me.BackColor = Me.m_fucusBackColor
        End If
    End Sub

    ''' <summary>Focusを失った時の色に変える</summary>
    Private Sub Ctl_ColorText_Leave(sender As Object, e As EventArgs) Handles Me.Leave
        '入力可能な状態ならFocus色を変える
        If Me.ReadOnly = False Then
            Me.ForeColor = Me.m_unfucusForeColor
            Me.BackColor = Me.m_unfucusBackColor
        End If
    End Sub

    '入力可/不可が切り替えられた時にｺﾝﾄﾛｰﾙの色を適切な値に変える
    Private Sub Ctl_ColorText_ReadOnlyChanged(sender As Object, e As EventArgs) Handles Me.ReadOnlyChanged
        With Me

            If (.ReadOnly) Then
                For i As Integer = 0 To .SideButtons.Count - 1
                    .SideButtons(i).Enabled = False
                Next
                ' Unlike the numeric box, a locked text box also leaves the Tab order, and
                ' unlocking restores it.
                .TabStop = False
                Me.ForeColor = m_lockedForeColor
                Me.BackColor = m_lockedBackColor
            Else
                For i As Integer = 0 To .SideButtons.Count - 1
                    .SideButtons(i).Enabled = True
                Next
                .TabStop = True
                If (Me.Focused) Then
                    Me.ForeColor = Me.m_fucusForeColor
                    Me.BackColor = Me.m_fucusBackColor
                Else
                    Me.ForeColor = Me.m_unfucusForeColor
                    Me.BackColor = Me.m_unfucusBackColor
                End If

            End If

        End With
    End Sub

    Private Sub Ctl_GcColorText_TextChanging(sender As Object, e As TextChangingEventArgs) Handles Me.TextChanging
        ' e.Result is the text the edit would produce, so a typed or pasted quote anywhere rejects
        ' the whole change.
        If e.Result.IndexOf("'") <> -1 Then

            Dim msg As String = _
            "半角のシングルクォーテーション[']は入力できません" & Chr(13) & Chr(10) & _
             "別の文字（全角のシングルクォーテーション[’]など）を使用してください"
            MessageBox.Show(msg, "入力禁止文字", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' Cancelling keeps the previous text unchanged after the message box closes.
            e.Cancel = True
        End If

    End Sub

#End Region

End Class
