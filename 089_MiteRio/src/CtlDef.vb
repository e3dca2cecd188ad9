' Holds shared colour settings and attaches keyboard shortcuts to a form's input controls through
' a GrapeCity GcShortcut component. SetShortcuts walks the form's direct children. It passes
' Panel, GroupBox and TabControl to SetShortcuts_Container, which recurses, and sends each input
' control to a setter for its type. Every setter first skips controls named in PI_JogaiControlNm,
' then resets the control's shortcuts, adds Enter/Shift+Enter focus movement and adds keys
' specific to that control type. GetCustomControlIsDroppedDown separately reports whether one of
' five custom controls has its drop-down open.
Option Explicit On

''' <summary>
''' The colour fields are Public and not ReadOnly, so they act as shared state: any code can
''' reassign them at run time, and every later reader sees the new value.
''' </summary>
Public Module CtlDef
    'ロックしたときの色指定
    Public lockedForeColor As Color = Color.Black
    Public lockedBackColor As Color = Color.FromArgb(&HFFDBFF96)

    'タイトルの色指定
    Public titleBackColor As Color = Color.Indigo
    Public titleForeColor As Color = Color.White

    '入力項目がフォーカスされた時の色指定
    Public fucusForeColor As Color = Color.Black
    Public fucusBackColor As Color = Color.FromArgb(&HFFFFFF50)

    '入力項目がフォーカス外れた時の色指定
    Public unfucusForeColor As Color = Color.Black
    Public unfucusBackColor As Color = Color.White

    '付箋,トップに表示
    Public btnColorMemoOn As Color = Color.FromArgb(&HFFFF8000)
    Public btnColorMemoOff As Color = Color.FromArgb(&HFF339999)

    'ショートカットの設定をする
    'ここを変えるとユーザーコントロールも自動で変わる
    Public Sub SetShortcuts(ByRef PI_Form As Form, _
                         ByRef PI_GcShortCut As GrapeCity.Win.Editors.GcShortcut, _
                         Optional ByVal PI_JogaiControlNm() As String = Nothing, _
                         Optional ByVal PI_SetEnterKey As Boolean = True)
        ' Only the form's direct children are scanned here, and nesting is handled by
        ' SetShortcuts_Container. Controls placed in a container type not listed below, such as a
        ' UserControl or SplitContainer, get no shortcuts.
        For Each L_Control As Control In PI_Form.Controls
            ' Select Case True takes the first Case whose test is True, so a control that matches
            ' an earlier Case never reaches a later one. Types that match no Case, such as Button
            ' or Label, are left untouched.
            Select Case True
                Case TypeOf L_Control Is Panel Or TypeOf L_Control Is GroupBox Or TypeOf L_Control Is TabControl
                    ' TabPage derives from Panel, so the pages of a TabControl pass the container
                    ' test on the next level of recursion and their controls are reached.
                    SetShortcuts_Container(L_Control, PI_GcShortCut, PI_JogaiControlNm, PI_SetEnterKey)
                Case TypeOf L_Control Is GrapeCity.Win.Editors.GcTextBox Or TypeOf L_Control Is TextBox Or _
                    TypeOf L_Control Is CheckBox Or TypeOf L_Control Is RadioButton
                    SetShortcuts_Control(L_Control, PI_GcShortCut, PI_JogaiControlNm, PI_SetEnterKey)
                Case TypeOf L_Control Is GrapeCity.Win.Editors.GcNumber
                    SetShortcuts_Number(CType(L_Control, GrapeCity.Win.Editors.GcNumber), PI_GcShortCut, PI_JogaiControlNm, PI_SetEnterKey)
                Case TypeOf L_Control Is GrapeCity.Win.Editors.GcDateTime
                    SetShortcuts_Date(CType(L_Control, GrapeCity.Win.Editors.GcDateTime), PI_GcShortCut, PI_JogaiControlNm, PI_SetEnterKey)
                Case TypeOf L_Control Is GrapeCity.Win.Editors.GcComboBox
                    SetShortcuts_Combo(CType(L_Control, GrapeCity.Win.Editors.GcComboBox), PI_GcShortCut, PI_JogaiControlNm, PI_SetEnterKey)
            End Select
        Next
    End Sub
    Public Sub SetShortcuts_Container(ByRef PI_Control As Control, _
                         ByRef PI_GcShortCut As GrapeCity.Win.Editors.GcShortcut, _
                         ByVal PI_JogaiControlNm() As String, _
                         Optional ByVal PI_SetEnterKey As Boolean = True)
        ' Returns without doing anything when a non-container is passed in directly, because the
        ' loop below only walks children of these three types.
        If Not (TypeOf PI_Control Is Panel Or TypeOf PI_Control Is GroupBox Or TypeOf PI_Control Is TabControl) Then Exit Sub
        ' This dispatch repeats the one in SetShortcuts. A type added to one list must be added to
        ' the other, or nested controls will be treated differently from top-level ones.
        For Each L_Control As Control In PI_Control.Controls
            Select Case True
                Case TypeOf L_Control Is Panel Or TypeOf L_Control Is GroupBox Or TypeOf L_Control Is TabControl
                    SetShortcuts_Container(L_Control, PI_GcShortCut, PI_JogaiControlNm, PI_SetEnterKey)
                Case TypeOf L_Control Is GrapeCity.Win.Editors.GcTextBox Or TypeOf L_Control Is TextBox Or _
                    TypeOf L_Control Is CheckBox Or TypeOf L_Control Is RadioButton
                    SetShortcuts_Control(L_Control, PI_GcShortCut, PI_JogaiControlNm, PI_SetEnterKey)
                Case TypeOf L_Control Is GrapeCity.Win.Editors.GcNumber
                    SetShortcuts_Number(CType(L_Control, GrapeCity.Win.Editors.GcNumber), PI_GcShortCut, PI_JogaiControlNm, PI_SetEnterKey)
                Case TypeOf L_Control Is GrapeCity.Win.Editors.GcDateTime
                    SetShortcuts_Date(CType(L_Control, GrapeCity.Win.Editors.GcDateTime), PI_GcShortCut, PI_JogaiControlNm, PI_SetEnterKey)
                Case TypeOf L_Control Is GrapeCity.Win.Editors.GcComboBox
                    SetShortcuts_Combo(CType(L_Control, GrapeCity.Win.Editors.GcComboBox), PI_GcShortCut, PI_JogaiControlNm, PI_SetEnterKey)
            End Select
        Next
    End Sub

    Public Sub SetShortcuts_Control(ByRef PI_Control As Control, _
                   ByRef PI_GcShortCut As GrapeCity.Win.Editors.GcShortcut, _
                   ByVal PI_JogaiControlNm() As String, _
                   Optional ByVal PI_SetEnterKey As Boolean = True)
        ' A Nothing array excludes nothing, and an empty array gives a loop from 0 to -1 that runs
        ' zero times. A Name match returns before the control's shortcuts are touched, so an
        ' excluded control keeps whatever shortcuts it already had.
        If PI_JogaiControlNm IsNot Nothing Then
            For L_Cnt As Integer = 0 To PI_JogaiControlNm.Length - 1
                If PI_Control.Name = PI_JogaiControlNm(L_Cnt) Then
                    '対象外項目
                    Exit Sub
                End If
            Next
        End If
        ' Assigns Nothing as the control's shortcut set before anything is added, so the Add calls
        ' below work on the collection GetShortcuts returns after this reset and not on keys added
        ' earlier.
        Call PI_GcShortCut.SetShortcuts(PI_Control, Nothing)
        If PI_SetEnterKey Then
            ' NextControl and PreviousControl are actions of the GcShortcut component itself, so
            ' Enter and Shift+Enter move focus. Keys.Shift + Keys.Enter is &H10000 + &H0D =
            ' &H1000D, the same as combining them with Or, because the bits do not overlap.
            Call PI_GcShortCut.GetShortcuts(PI_Control).Add(Keys.Enter, PI_GcShortCut, "NextControl")
            Call PI_GcShortCut.GetShortcuts(PI_Control).Add(Keys.Shift + Keys.Enter, PI_GcShortCut, "PreviousControl")
        End If
    End Sub
    Public Sub SetShortcuts_Number(ByRef PI_Control As GrapeCity.Win.Editors.GcNumber, _
                ByRef PI_GcShortCut As GrapeCity.Win.Editors.GcShortcut, _
                ByVal PI_JogaiControlNm() As String, _
                Optional ByVal PI_SetEnterKey As Boolean = True)
        If PI_JogaiControlNm IsNot Nothing Then
            For L_Cnt As Integer = 0 To PI_JogaiControlNm.Length - 1
                If PI_Control.Name = PI_JogaiControlNm(L_Cnt) Then
                    '対象外項目
                    Exit Sub
                End If
            Next
        End If
        PI_GcShortCut.SetShortcuts(PI_Control, Nothing)
        If PI_SetEnterKey Then
            PI_GcShortCut.GetShortcuts(PI_Control).Add(Keys.Enter, PI_GcShortCut, "NextControl")
            PI_GcShortCut.GetShortcuts(PI_Control).Add(Keys.Shift + Keys.Enter, PI_GcShortCut, "PreviousControl")
        End If
        ' These keys are added even when PI_SetEnterKey is False, since only the Enter pair
        ' depends on that flag. They are bound to actions of the control itself, not of the
        ' GcShortcut component.
        PI_GcShortCut.GetShortcuts(PI_Control).Add(Keys.Space, PI_Control, "SwitchDropDown")
        ' Both the numeric-keypad minus (Subtract) and the main-keyboard minus (OemMinus) run
        ' SwitchSign, so either key flips the sign.
        PI_GcShortCut.GetShortcuts(PI_Control).Add(Keys.Subtract, PI_Control, "SwitchSign")
        PI_GcShortCut.GetShortcuts(PI_Control).Add(Keys.OemMinus, PI_Control, "SwitchSign")
    End Sub
    Public Sub SetShortcuts_Date(ByRef PI_Control As GrapeCity.Win.Editors.GcDateTime, _
                 ByRef PI_GcShortCut As GrapeCity.Win.Editors.GcShortcut, _
                 ByVal PI_JogaiControlNm() As String, _
                 Optional ByVal PI_SetEnterKey As Boolean = True)
        If PI_JogaiControlNm IsNot Nothing Then
            For L_Cnt As Integer = 0 To PI_JogaiControlNm.Length - 1
                If PI_Control.Name = PI_JogaiControlNm(L_Cnt) Then
                    '対象外項目
                    Exit Sub
                End If
            Next
        End If
        PI_GcShortCut.SetShortcuts(PI_Control, Nothing)
        If PI_SetEnterKey Then
            PI_GcShortCut.GetShortcuts(PI_Control).Add(Keys.Enter, PI_GcShortCut, "NextControl")
            PI_GcShortCut.GetShortcuts(PI_Control).Add(Keys.Shift + Keys.Enter, PI_GcShortCut, "PreviousControl")
        End If
        PI_GcShortCut.GetShortcuts(PI_Control).Add(Keys.Space, PI_Control, "SwitchDropDown")
        ' F3 runs the date control's own SetNow action; this setter adds no sign switching.
        PI_GcShortCut.GetShortcuts(PI_Control).Add(Keys.F3, PI_Control, "SetNow")
    End Sub
    Public Sub SetShortcuts_Combo(ByRef PI_Control As GrapeCity.Win.Editors.GcComboBox, _
                 ByRef PI_GcShortCut As GrapeCity.Win.Editors.GcShortcut, _
                 ByVal PI_JogaiControlNm() As String, _
                 Optional ByVal PI_SetEnterKey As Boolean = True)
        If PI_JogaiControlNm IsNot Nothing Then
            For L_Cnt As Integer = 0 To PI_JogaiControlNm.Length - 1
                If PI_Control.Name = PI_JogaiControlNm(L_Cnt) Then
                    '対象外項目
                    Exit Sub
                End If
            Next
        End If
        PI_GcShortCut.SetShortcuts(PI_Control, Nothing)
        If PI_SetEnterKey Then
            PI_GcShortCut.GetShortcuts(PI_Control).Add(Keys.Enter, PI_GcShortCut, "NextControl")
            PI_GcShortCut.GetShortcuts(PI_Control).Add(Keys.Shift + Keys.Enter, PI_GcShortCut, "PreviousControl")
        End If
        ' A combo gets only Space for its drop-down, with no sign or date action.
        PI_GcShortCut.GetShortcuts(PI_Control).Add(Keys.Space, PI_Control, "SwitchDropDown")
    End Sub

    ''' <summary>
    ''' Returns True only when sender is one of the five named custom types and its DroppedDown is
    ''' True; Nothing and every other type give False.
    ''' </summary>
    Public Function GetCustomControlIsDroppedDown(ByVal sender As Object) As Boolean
        Dim L_RtVal As Boolean = False

        If sender Is Nothing Then
        ElseIf sender.GetType().Name = "Ctl_GcColorText" Then
            If (CType(sender, Ctl_GcColorText).DroppedDown) Then L_RtVal = True
        ElseIf sender.GetType().Name = "Ctl_GcColorDate" Then
            If (CType(sender, Ctl_GcColorDate).DroppedDown) Then L_RtVal = True
        ElseIf sender.GetType().Name = "Ctl_GcColorDate_NoFormat" Then
            If (CType(sender, Ctl_GcColorDate_NoFormat).DroppedDown) Then L_RtVal = True
        ElseIf sender.GetType().Name = "Ctl_GcColorNum" Then
            If (CType(sender, Ctl_GcColorNum).DroppedDown) Then L_RtVal = True
        ElseIf sender.GetType().Name = "Ctl_GcColorCombo" Then
            If (CType(sender, Ctl_GcColorCombo).DroppedDown) Then L_RtVal = True
        End If
        Return (L_RtVal)
    End Function
End Module
