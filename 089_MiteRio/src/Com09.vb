' Positions Windows Forms windows on screen and moves input focus along a form's tab order.
' COM09_LocateForm places a form at an edge or the centre of the working area of the first entry
' in Screen.AllScreens. LocateForm_CenterParent centres a child form over its parent, then pulls
' it back inside the working area of the screen that holds the child. SetFocusToNextControl walks
' the tab order from a given control and skips candidates it rejects. Each method catches its own
' exceptions and shows them in a message box instead of rethrowing, so callers never see a
' failure.
Option Strict On
Option Explicit On

Public Module Com09

    ''' <summary>
    ''' Caption for the error boxes in the two positioning methods; SetFocusToNextControl shows its
    ''' box without a caption.
    ''' </summary>
    Private Const C_MODULE_NAME As String = "MDL_COM09"

    ''' <summary>
    ''' Center is 0 and is handled by Case Else, so any value other than Left or Right also centres.
    ''' </summary>
    Public Enum Com09_PosH
        Center = 0
        Left = 1
        Right = 2
    End Enum

    Public Enum Com09_PosV
        Center = 0
        Top = 1
        Bottom = 2
    End Enum

    'メイン画面の位置制御
    Public Sub COM09_LocateForm(ByRef PI_Form As System.Windows.Forms.Form, _
                         ByVal PI_PosH As Com09_PosH, _
                         ByVal PI_PosV As Com09_PosV)

        ' Stays empty unless the Catch fills it, so Finally shows a box only after a failure.
        Dim W_Msg As String = ""
        Dim W_Screen As System.Windows.Forms.Screen()

        Try
            '接続されているモニターを取得
            W_Screen = System.Windows.Forms.Screen.AllScreens

            ' Only index 0 is used, whichever monitor the form is currently on.
            Select Case PI_PosH
                Case Com09_PosH.Left
                    PI_Form.Left = W_Screen(0).WorkingArea.Left
                Case Com09_PosH.Right
                    ' Right edge minus width makes the two right edges meet; e.g. Right 1920 and
                    ' width 800 give 1120.
                    PI_Form.Left = W_Screen(0).WorkingArea.Right - PI_Form.Width
                Case Else
                    ' Only the first screen's working area is used, offset by its left edge; e.g.
                    ' 1920 and form 801 give 559.5, which CInt rounds to 560.
                    PI_Form.Left = W_Screen(0).WorkingArea.Left + CInt(W_Screen(0).WorkingArea.Width / 2 - PI_Form.Width / 2)
            End Select

            Select Case PI_PosV
                Case Com09_PosV.Top
                    PI_Form.Top = W_Screen(0).WorkingArea.Top
                Case Com09_PosV.Bottom
                    PI_Form.Top = W_Screen(0).WorkingArea.Bottom - PI_Form.Height
                Case Else
                    ' e.g. Top 0, Height 1040 and form height 400 give 0 + 320 = 320.
                    PI_Form.Top = W_Screen(0).WorkingArea.Top + CInt(W_Screen(0).WorkingArea.Height / 2 - PI_Form.Height / 2)
            End Select

        Catch ex As Exception

            Dim W_St As New System.Diagnostics.StackTrace()
            ' Frame 0 of a trace taken here is this method, so the message names the module and
            ' this method.
            Dim W_Sf As System.Diagnostics.StackFrame = W_St.GetFrame(0)
            W_Msg = ex.Message _
                    & vbCrLf & vbCrLf _
                    & W_Sf.GetMethod.ReflectedType.ToString & vbCrLf _
                    & W_Sf.GetMethod.Name

        Finally
            If W_Msg <> "" Then
                MessageBox.Show(W_Msg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '親画面の中央に子画面を表示する
    Public Sub LocateForm_CenterParent(ByRef PI_Form As Form, ByVal PI_ParentForm As Form)
        Dim W_OwnFormWorkingArea As Rectangle
        Dim W_CenterLeft As Integer
        Dim W_CenterTop As Integer

        Dim W_Msg As String = ""
        Try
            ' Uses the screen that holds the child form's current bounds, not the parent's, so the
            ' clamping below follows the child's monitor.
            W_OwnFormWorkingArea = Screen.GetWorkingArea(PI_Form)

            'それぞれの位置を計算
            W_CenterLeft = CInt(PI_ParentForm.Left + (PI_ParentForm.Width - PI_Form.Width) / 2)
            W_CenterTop = CInt(PI_ParentForm.Top + (PI_ParentForm.Height - PI_Form.Height) / 2)

            'Formがデスクトップ領域からはみ出す場合
            If W_CenterLeft < W_OwnFormWorkingArea.Left OrElse _
               W_OwnFormWorkingArea.Width < PI_Form.Width Then
                W_CenterLeft = W_OwnFormWorkingArea.Left
            ElseIf W_OwnFormWorkingArea.Right < W_CenterLeft + PI_Form.Width Then
                ' Shifts left just enough to touch the right edge; e.g. area Left 0 and Width 1920
                ' with a 600-wide form at 1500 give 1320.
                W_CenterLeft = W_OwnFormWorkingArea.Left + (W_OwnFormWorkingArea.Width - PI_Form.Width)
            End If

            ' Same rule vertically: too tall or above the area pins to Top, otherwise overflow
            ' below moves it up.
            If W_CenterTop < W_OwnFormWorkingArea.Top OrElse _
                W_OwnFormWorkingArea.Height < PI_Form.Height Then
                W_CenterTop = W_OwnFormWorkingArea.Top
            ElseIf W_OwnFormWorkingArea.Bottom < W_CenterTop + PI_Form.Height Then
                W_CenterTop = W_OwnFormWorkingArea.Top + (W_OwnFormWorkingArea.Height - PI_Form.Height)
            End If

            With PI_Form
                .Left = W_CenterLeft
                .Top = W_CenterTop
            End With

        Catch ex As Exception

            Dim W_St As New System.Diagnostics.StackTrace()
            Dim W_Sf As System.Diagnostics.StackFrame = W_St.GetFrame(0)
            W_Msg = ex.Message _
                    & vbCrLf & vbCrLf _
                    & W_Sf.GetMethod.ReflectedType.ToString & vbCrLf _
                    & W_Sf.GetMethod.Name

        Finally
            If W_Msg <> "" Then
                MessageBox.Show(W_Msg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '次の入力項目へ移動
    Public Sub SetFocusToNextControl(ByVal PI_Form As Form, _
                                   ByVal PI_Ctl As Control, _
                                   ByVal PI_Forward As Boolean, _
                                   ByVal PI_TabStopOnly As Boolean, _
                                   ByVal PI_Wrap As Boolean)
        ' W_Ctl advances through the tab order while PI_Ctl stays fixed, so returning to it ends
        ' the search.
        Dim W_Ctl As Control = PI_Ctl
        Dim W_CtlNext As Control = Nothing
        Dim W_CtlParent As Control = Nothing

        Try
            ' Records the starting radio button's parent so that other buttons under it are
            ' skipped and tabbing leaves the group.
            Select Case True
                Case TypeOf PI_Ctl Is RadioButton, TypeOf PI_Ctl Is Ctl_ColorRadio
                    W_CtlParent = PI_Ctl.Parent
                Case Else
            End Select

            W_CtlNext = PI_Form.GetNextControl(W_Ctl, PI_Forward)
            ' With wrap, starting from the form itself restarts at its first control, or its last
            ' when going backward.
            If PI_Wrap = True AndAlso W_CtlNext Is Nothing Then
                W_CtlNext = PI_Form.GetNextControl(PI_Form, PI_Forward)
            End If

            ' If no candidate qualifies before the order runs out or returns to the start, focus
            ' is left unchanged.
            Do Until W_CtlNext Is Nothing OrElse W_CtlNext.Equals(PI_Ctl)
                If W_CtlNext.CanSelect = True Then
                    ' Runs at most once: each Exit Do rejects this candidate and falls through to
                    ' advance, and only acceptance leaves the Sub.
                    Do
                        If W_CtlNext.CanFocus = False Then Exit Do
                        If PI_TabStopOnly = True AndAlso W_CtlNext.TabStop = False Then Exit Do

                        If W_CtlParent IsNot Nothing AndAlso
                        W_CtlNext.Parent IsNot Nothing Then
                            If W_CtlNext.Parent.Equals(W_CtlParent) AndAlso
                            (TypeOf W_CtlNext Is RadioButton OrElse TypeOf W_CtlNext Is Ctl_ColorRadio) Then Exit Do
                        End If

                        Select Case True
                            Case TypeOf W_CtlNext Is RadioButton, TypeOf W_CtlNext Is Ctl_ColorRadio
                                ' Only the checked radio button of another group is accepted, so
                                ' unchecked buttons are passed over.
                                If CType(W_CtlNext, RadioButton).Checked = False Then Exit Do
                            Case Else
                        End Select

                        W_CtlNext.Select()
                        W_CtlNext.Focus()
                        Exit Sub
                    Loop
                End If

                W_Ctl = W_CtlNext
                W_CtlNext = PI_Form.GetNextControl(W_Ctl, PI_Forward)
                If PI_Wrap = True AndAlso W_CtlNext Is Nothing Then
                    W_CtlNext = PI_Form.GetNextControl(PI_Form, PI_Forward)
                End If
            Loop

        Catch ex As Exception
            ' This handler shows the message directly, with no caption and no Finally.
            Dim W_St As New System.Diagnostics.StackTrace()
            Dim W_Sf As System.Diagnostics.StackFrame = W_St.GetFrame(0)
            Dim W_ErHead As String = W_Sf.GetMethod.ReflectedType.ToString & vbCrLf & W_Sf.GetMethod.Name
            MessageBox.Show(ex.Message & vbCrLf & vbCrLf & W_ErHead)
        End Try
    End Sub
End Module
