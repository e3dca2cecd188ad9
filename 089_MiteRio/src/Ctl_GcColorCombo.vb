''' <summary>
''' A combo box built on GcComboBox that sets shared color, size and input defaults on itself and
''' changes its colors as focus and read-only state change. Both constructors empty the side-button
''' collection and call initializeCollections, which copies the six colors from CtlDef and ends by
''' adding one drop-down button. The Enter and Leave handlers switch between the focus and unfocus
''' colors. ReadOnlyChanged either applies the locked colors and disables the buttons, drop-down and
''' tab stop, or restores them. AddList appends a single-text item carrying a caller-supplied tag.
''' </summary>
Public Class Ctl_GcColorCombo
    Inherits GrapeCity.Win.Editors.GcComboBox

#Region " コンストラクタ "
    ''' <summary>
    ''' Clears the base's side buttons first so the drop-down button added at the end of
    ''' initialization is the only one. The container overload clears them as well.
    ''' </summary>
    Public Sub New()
        Me.SideButtons.Clear()

        ' プロパティを初期化するメソッドを呼ぶ
        Call initializeCollections()
    End Sub

    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyBase.New(container)
        Me.SideButtons.Clear()

        ' プロパティを初期化するメソッドを呼ぶ
        Call initializeCollections()
    End Sub

    ''' <summary>
    ''' Both constructors call this last. The Enter, Leave and ReadOnlyChanged handlers all read the
    ''' six color fields it fills, so they must be set before the control can take focus or change
    ''' ReadOnly.
    ''' </summary>
    Private Sub initializeCollections()
        'メンバー変数の値を設定
        m_fucusForeColor = CtlDef.fucusForeColor
        m_fucusBackColor = CtlDef.fucusBackColor
        m_unfucusForeColor = CtlDef.unfucusForeColor
        m_unfucusBackColor = CtlDef.unfucusBackColor
        m_lockedForeColor = CtlDef.lockedForeColor
        m_lockedBackColor = CtlDef.lockedBackColor

        'ReadOnly設定
        If Me.ReadOnly Then
            Dim i As Integer
            For i = 0 To Me.SideButtons.Count - 1
                Me.SideButtons(i).Enabled = False
            Next
            Me.ForeColor = m_lockedForeColor
            Me.BackColor = m_lockedBackColor
        End If

        '高さを19にする（標準は20）
        Me.Height = 19

        'フォーカス時に文字列を選択状態にする
        Me.HighlightText = True

        '文字が左端に寄るよう設定
        Me.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft

        'IME無効
        Me.ImeMode = System.Windows.Forms.ImeMode.Off

        'リストヘッダーを非表示
        Me.ListHeaderPane.Visible = False

        'パディング
        Me.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)

        'ユーザーのサイズ変更を禁止
        Me.DropDown.AllowResize = False

        'キーマンでも改行を受け付けないように設定
        Me.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut

        'フラットスタイル
        Me.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat

        ' This is added after the constructor has cleared the collection, so the control ends with
        ' one drop-down button. ReadOnlyChanged later enables or disables it through its
        ' SideButtons loop.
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
#End Region

#Region " プロパティ "
    '----------------------------------
    'オリジナルプロパティ設定・再定義
    '----------------------------------
    Public Shadows ReadOnly Property SideButtons As GrapeCity.Win.Editors.SideButtonCollection
        Get
            ' The property is declared again in this class, next to ShouldSerializeSideButtons,
            ' and only returns the base collection.
            Return MyBase.SideButtons
        End Get
    End Property

#End Region

#Region " オリジナル処理 "
    ''' <summary>
    ''' プロパティを初期化しない設定を強制するメソッド
    ''' デフォルトコンストラクタが強制的に生成され
    ''' しかも初期化が複数回走り、追加したプロパティが消されるため。
    ''' </summary>
    Private Function ShouldSerializeSideButtons() As Boolean
        ' Returning False tells the Windows Forms designer not to write SideButtons into the
        ' form's code, so the button list comes only from initializeCollections.
        Return False
    End Function

#End Region

#Region " イベント処理 "
    ''' <summary>
    ''' When the control is read-only nothing changes here, so the locked colors set by
    ''' ReadOnlyChanged stay while the control has focus.
    ''' </summary>
    Private Sub Ctl_ColorCombo_Enter(sender As Object, e As EventArgs) Handles Me.Enter

        '-----------------------
        '入室イベント処理
        '-----------------------
        If Not Me.ReadOnly Then
            Me.ForeColor = m_fucusForeColor
            Me.BackColor = m_fucusBackColor
        Else
        End If

    End Sub

    ''' <summary>
    ''' This does the reverse of the Enter handler. An editable control goes back to the unfocus
    ''' colors, and a read-only one keeps the locked colors.
    ''' </summary>
    Private Sub Ctl_ColorCombo_Leave(sender As Object, e As EventArgs) Handles Me.Leave

        '-----------------------
        '退室
        '-----------------------
        If Not Me.ReadOnly Then
            Me.ForeColor = m_unfucusForeColor
            Me.BackColor = m_unfucusBackColor
        Else
        End If

    End Sub

    Private Sub Ctl_GcColorCombo_ReadOnlyChanged(sender As Object, e As EventArgs) Handles Me.ReadOnlyChanged

        '----------------------------------------------
        '読込専用かどうでチェックを宣言し実行処理を分ける
        '----------------------------------------------
        Dim i As Integer

        With Me
            ' When read-only, every side button is disabled, the list can no longer drop down, and
            ' the control leaves the tab order before the locked colors are applied.
            If .ReadOnly Then
                For i = 0 To .SideButtons.Count - 1
                    .SideButtons(i).Enabled = False
                Next
                .DropDown.AllowDrop = False     '「AllowEdit」を設定しても「AllowDrop」の属性を操作できないので追記
                .TabStop = False
                .ForeColor = m_lockedForeColor
                Me.BackColor = m_lockedBackColor
            Else
                For i = 0 To .SideButtons.Count - 1
                    .SideButtons(i).Enabled = True
                Next
                .DropDown.AllowDrop = True
                .TabStop = True
                ' On becoming editable, the colors are chosen from the current focus. Enter and
                ' Leave made no color change while the control was locked, so the locked colors
                ' would otherwise stay.
                If .Focused Then
                    .ForeColor = m_fucusForeColor
                    Me.BackColor = m_fucusBackColor
                Else
                    .ForeColor = m_unfucusForeColor
                    Me.BackColor = m_unfucusBackColor
                End If

            End If
        End With

    End Sub
#End Region

#Region " メソッド "
    ''' -----------------------------------------------------------------------------------------------
    ''' <summary>
    '''     コンボボックスに要素を追加するプロシージャ </summary>
    ''' <param name="PI_Text">
    '''     リストの内容に設定する文字列</param>
    ''' <param name="PI_Tag">
    '''     リストのタグに設定する文字列</param>
    ''' <remarks></remarks>
    ''' <create history="2011/03/08">
    ''' </create>
    ''' -----------------------------------------------------------------------------------------------
    Public Sub AddList(ByVal PI_Text As String, ByVal PI_Tag As Object)

        ' The text goes into a single SubItem. Items.Add appends, so the next line finds the new
        ' item at index Count - 1 to attach the tag.
        Me.Items.Add(New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem(PI_Text)))
        Me.Items.Item(Me.Items.Count - 1).Tag = PI_Tag

    End Sub
#End Region

End Class
