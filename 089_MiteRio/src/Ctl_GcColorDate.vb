' A date entry box built on GcDateTime with a fixed year/month/day layout, a date range that can
' be set, and colors that follow focus and read-only state. The parameterless constructor empties
' the fields, display fields and side buttons, then both constructors call initializeCollections.
' That method loads the CtlDef colors, registers the range check and the invalid-value action with
' the validator for this control, rebuilds both field collections and adds a drop-down button.
' orgMinValue, orgMaxValue and orgInvalidValueAction edit those same range and action objects. The
' three ShouldSerialize functions keep the designer from saving collections that are built in
' code.
Option Strict On
Public Class Ctl_GcColorDate
    Inherits GrapeCity.Win.Editors.GcDateTime

#Region " コンストラクタ "
    Public Sub New()
        Me.Fields.Clear()
        Me.DisplayFields.Clear()
        Me.SideButtons.Clear()

        ' プロパティを初期化するメソッドを呼ぶ
        Call initializeCollections()
    End Sub

    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyBase.New(container)

        ' プロパティを初期化するメソッドを呼ぶ
        Call initializeCollections()
    End Sub

    ''' <summary>
    ''' In VB, field initializers run before the rest of the constructor body, so m_validater,
    ''' m_invalidRange and m_valueProcess already exist when this method registers them.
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

        Me.ImeMode = System.Windows.Forms.ImeMode.Disable       'IME無効
        Me.PromptChar = Chr(0)                                  '入力済みのフィールドは"_"で表示しない
        Me.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut     'キーマンでも改行を受け付けないor改行に入力を許さない
        Me.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat   'フラットスタイル

        'バリデータ初期設定
        m_valueProcess.ValueProcessOption = GrapeCity.Win.Editors.ValueProcessOption.SetNull '不正な値を無効にする

        '入力日付チェック処理
        With Me.m_validater.GetValidateItems(Me)
            ' This registers the range for this control. orgMinValue and orgMaxValue later write
            ' their bounds into this same m_invalidRange field.
            .AddRange(New Object() {Me.m_invalidRange})
        End With

        '検証不可処理
        With Me.m_validater.GetValidateActions(Me)
            ' This pairs the range check with m_valueProcess, the action used when the check
            ' fails.
            .AddRange(New GrapeCity.Win.Editors.ValidateAction() {Me.m_valueProcess})
        End With

        ' The display layout is full year, "/", numeric month, "/", day. Clearing here also covers
        ' the container constructor, which does not clear these collections itself.
        With Me.DisplayFields
            .Clear()
            Me.DisplayFields.AddRange(New GrapeCity.Win.Editors.Fields.DateDisplayField() _
               {New GrapeCity.Win.Editors.Fields.DateYearDisplayField(True, GrapeCity.Win.Editors.YearDigitType.Full) _
                , New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField("/") _
                , New GrapeCity.Win.Editors.Fields.DateMonthDisplayField(True, GrapeCity.Win.Editors.MonthPattern.Number) _
                , New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField("/") _
                , New GrapeCity.Win.Editors.Fields.DateDayDisplayField(True)})
        End With

        ' The editing fields follow the same order without the literals: full year, numeric month,
        ' day. No time field is defined.
        With Me.Fields
            .Clear()
            Me.Fields.AddRange(New GrapeCity.Win.Editors.Fields.DateField() _
                                    {New GrapeCity.Win.Editors.Fields.DateYearField(GrapeCity.Win.Editors.YearDigitType.Full) _
                                    , New GrapeCity.Win.Editors.Fields.DateMonthField(GrapeCity.Win.Editors.MonthPattern.Number) _
                                    , New GrapeCity.Win.Editors.Fields.DateDayField})
        End With

        ' Cleared and added after the fields so the side button is the only one left.
        Me.SideButtons.Clear()
        Me.SideButtons.Add(New GrapeCity.Win.Editors.DropDownButton)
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
            ' The value is formatted with the invariant culture so the separator is always a
            ' literal slash. Any time part of the stored bound is dropped, so a bound at 23:59:59
            ' reads back as only yyyy/MM/dd.
            Return Me.m_invalidRange.MaxValue.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        End Get
        Set(value As String)
            ' A string that IsDate rejects is ignored silently and the previous maximum stays. An
            ' accepted string keeps only its date part and is set to 23:59:59 so the whole last
            ' day is in range; for example, a value with 08:15 becomes 23:59:59 of the same day.
            If IsDate(value) = True Then
                Dim dateValue As Date = CDate(value)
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
            Return Me.m_invalidRange.MinValue.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        End Get
        Set(value As String)
            If IsDate(value) = True Then
                Dim dateValue As Date = CDate(value)
                ' The minimum is set to 00:00:00, so any time of day on the first allowed date
                ' passes. A rejected string leaves the old minimum in place.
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
            ' This reads and writes the option stored on m_valueProcess, the action registered in
            ' initializeCollections, so nothing has to be registered again.
            Return Me.m_valueProcess.ValueProcessOption
        End Get
        Set(value As GrapeCity.Win.Editors.ValueProcessOption)
            Me.m_valueProcess.ValueProcessOption = value
        End Set
    End Property

    '----------------------------------
    'オリジナルプロパティ設定・再定義
    '----------------------------------

    '-----------------------------
    '表示フィールドプロパティ設定
    '-----------------------------
    Public Shadows ReadOnly Property DisplayFields As GrapeCity.Win.Editors.Fields.DateTimeDisplayFieldCollection
        Get
            ' DisplayFields, Fields and SideButtons are declared here only to return the base
            ' collections. Each one sits next to a matching ShouldSerialize function below.
            Return MyBase.DisplayFields
        End Get
    End Property

    '-----------------------
    '日付フィールドプロパティ
    '-----------------------
    Public Shadows ReadOnly Property Fields As GrapeCity.Win.Editors.Fields.DateTimeFieldCollection
        Get
            Return MyBase.Fields
        End Get
    End Property

    '-----------------------------
    'サイドボタンコレクションプロパティ
    '-----------------------------
    Public Shadows ReadOnly Property SideButtons As GrapeCity.Win.Editors.SideButtonCollection
        Get
            Return MyBase.SideButtons
        End Get
    End Property
#End Region

#Region " オリジナル処理 "
    ''' <summary>
    ''' プロパティを初期化しない設定を強制するメソッド
    ''' デフォルトコンストラクタが強制的に生成され
    ''' しかも初期化が複数回走り、追加したプロパティが消されるため。
    ''' 後は全てのプロパティに同様にprivateの関数を定義すればOK。
    ''' </summary>
    Private Function ShouldSerializeFields() As Boolean
        ' Each False return stops the designer from writing that collection into form code, so the
        ' form does not save its own copy of what initializeCollections builds.
        Return False
    End Function

    Private Function ShouldSerializeDisplayFields() As Boolean
        Return False
    End Function

    Private Function ShouldSerializeSideButtons() As Boolean
        Return False
    End Function

#End Region

#Region " イベント処理 "
    ''' <summary>
    ''' Colors change only when the control is editable. A read-only control keeps the locked colors
    ''' through focus changes.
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
            ' When read-only, every side button is disabled and the control is removed from the
            ' tab order before the locked colors are applied.
            If .ReadOnly Then
                For i = 0 To .SideButtons.Count - 1
                    .SideButtons(i).Enabled = False
                Next
                .TabStop = False
                .ForeColor = m_lockedForeColor
                .BackColor = m_lockedBackColor
            Else
                For i = 0 To .SideButtons.Count - 1
                    .SideButtons(i).Enabled = True
                Next
                .TabStop = True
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


End Class
