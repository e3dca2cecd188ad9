' Base form for screens driven by the F5 to F12 function keys. A key press or a button click is
' routed to one overridable SubFnSyori hook, which derived forms replace; the base hooks do
' nothing except F12, which closes the form. The constructor fills the parallel button and label
' arrays indexed by SyoriBtnIdxCom, loads an optional logo and reads the title colours from the
' ini file. SyoriBtnChg relies on those arrays, so it can only be called once construction has
' finished.
Option Strict Off
Option Explicit On

Public Class FRM_COM01_001
    ''' <summary>
    ''' Declared with upper bound F12 = 7, so each array has eight slots, 0 to 7, one per key from
    ''' F5 to F12; the constructor fills them, and a slot left empty would make SyoriBtnChg fail for
    ''' that index.
    ''' </summary>
    Protected m_SyoriBtn(SyoriBtnIdxCom.F12) As Button
    Protected m_SyoriLbl(SyoriBtnIdxCom.F12) As Label
    ''' <summary>
    ''' The teal colour is shared by the usable and unusable states; only the in-use state switches
    ''' to the light orange below.
    ''' </summary>
    Private m_SyoriBtnColor As System.Drawing.Color = Color.FromArgb(51, 153, 153)
    Private m_SyoriBtnColorInUse As System.Drawing.Color = Color.FromArgb(255, 218, 145)
    ''' <summary>
    ''' A key acts only while its button is enabled, so disabling a button through SyoriBtnChg
    ''' blocks both the click and the key. Moving focus to the button first makes the current edit
    ''' control lose focus, so its leave and validation events run before the hook does.
    ''' </summary>
    Protected Sub FRM_FK01_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' While a dropdown of the active control is open, the key is left to that control and no
        ' hook runs.
        If GetCustomControlIsDroppedDown(Me.ActiveControl) Then
            Exit Sub
        End If

        'ファンクションキーが押された時
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.F5   '登録    F5
                If btnF5.Enabled = True Then
                    e.Handled = True
                    btnF5.Focus()
                    SubF5Syori()
                End If
            Case System.Windows.Forms.Keys.F6   '取消    F6
                If btnF6.Enabled = True Then
                    e.Handled = True
                    btnF6.Focus()
                    SubF6Syori()
                End If
            Case System.Windows.Forms.Keys.F7   '新規    F7
                If btnF7.Enabled = True Then
                    e.Handled = True
                    btnF7.Focus()
                    SubF7Syori()
                End If
            Case System.Windows.Forms.Keys.F8   '修正    F8
                If btnF8.Enabled = True Then
                    e.Handled = True
                    btnF8.Focus()
                    SubF8Syori()
                End If
            Case System.Windows.Forms.Keys.F9   '削除    F9
                If btnF9.Enabled = True Then
                    e.Handled = True
                    btnF9.Focus()
                    SubF9Syori()
                End If
            Case System.Windows.Forms.Keys.F10  '参照    F10
                If btnF10.Enabled = True Then
                    e.Handled = True
                    btnF10.Focus()
                    SubF10Syori()
                End If
            Case System.Windows.Forms.Keys.F11  '設定    F11
                If btnF11.Enabled = True Then
                    e.Handled = True
                    btnF11.Focus()
                    SubF11Syori()
                End If
            Case System.Windows.Forms.Keys.F12  '終了    F12
                If btnF12.Enabled = True Then
                    e.Handled = True
                    btnF12.Focus()
                    SubF12Syori()
                End If

        End Select
    End Sub
    ''' <summary>
    ''' Compares the exact runtime type name, so any other control, including a subclass with a
    ''' different name, returns False.
    ''' </summary>
    Private Function GetCustomControlIsDroppedDown(ByVal sender As Object) As Boolean
        Dim IsDroppedDown As Boolean = False
        Select Case sender.GetType.Name
            Case "Ctl_GcColorText"
                If CType(sender, Ctl_GcColorText).DroppedDown = True Then
                    IsDroppedDown = True
                End If
            Case "Ctl_GcColorDate"
                If CType(sender, Ctl_GcColorDate).DroppedDown = True Then
                    IsDroppedDown = True
                End If
            Case "Ctl_GcColorNum"
                If CType(sender, Ctl_GcColorNum).DroppedDown = True Then
                    IsDroppedDown = True
                End If
            Case "Ctl_GcColorCombo"
                If CType(sender, Ctl_GcColorCombo).DroppedDown = True Then
                    IsDroppedDown = True
                End If
        End Select
        Return IsDroppedDown
    End Function
    ''' <summary>
    ''' ファンクションキーボタン押下時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Protected Sub btnFnction_Click(sender As Object, e As EventArgs) Handles btnF5.Click, btnF6.Click, btnF7.Click, btnF8.Click, btnF9.Click, btnF10.Click, btnF11.Click, btnF12.Click
        ' Dispatch goes by the button's Name string, so renaming a button in the designer quietly
        ' unhooks it; an unmatched name does nothing.
        Dim A_Name As String = CType(sender, Button).Name

        If A_Name = "btnF5" Then
            SubF5Syori()
        ElseIf A_Name = "btnF6" Then
            SubF6Syori()
        ElseIf A_Name = "btnF7" Then
            SubF7Syori()
        ElseIf A_Name = "btnF8" Then
            SubF8Syori()
        ElseIf A_Name = "btnF9" Then
            SubF9Syori()
        ElseIf A_Name = "btnF10" Then
            SubF10Syori()
        ElseIf A_Name = "btnF11" Then
            SubF11Syori()
        ElseIf A_Name = "btnF12" Then
            SubF12Syori()
        End If

    End Sub
    ''' <summary>
    ''' F5処理
    ''' </summary>
    Protected Overridable Sub SubF5Syori()
        ' The default hook is empty, so a key with no override only moves focus to its button.
        Return
    End Sub
    ''' <summary>
    ''' F6処理
    ''' </summary>
    Protected Overridable Sub SubF6Syori()
        Return
    End Sub
    ''' <summary>
    ''' F7処理
    ''' </summary>
    Protected Overridable Sub SubF7Syori()
        Return
    End Sub
    ''' <summary>
    ''' F8処理
    ''' </summary>
    Protected Overridable Sub SubF8Syori()
        Return
    End Sub
    ''' <summary>
    ''' F9処理
    ''' </summary>
    Protected Overridable Sub SubF9Syori()
        Return
    End Sub
    ''' <summary>
    ''' F10処理
    ''' </summary>
    Protected Overridable Sub SubF10Syori()
        Return
    End Sub
    ''' <summary>
    ''' F11処理
    ''' </summary>
    Protected Overridable Sub SubF11Syori()
        Return
    End Sub

    ''' <summary>
    ''' F12処理
    ''' </summary>
    Protected Overridable Sub SubF12Syori()
        ' The only default hook with behaviour: F12 closes the form unless a derived form
        ' overrides it.
        Close()
    End Sub
    ''' <summary>
    ''' For example, SyoriBtnChg(F8, InUse) disables btnF8, paints it light orange and turns lblF8's
    ''' text white. The label always takes its parent's background, so only its text colour shows
    ''' the state: black when usable, white otherwise. A state value outside the three enum members
    ''' changes nothing.
    ''' </summary>
    Protected Sub SyoriBtnChg(ByVal PI_BtnIdx As SyoriBtnIdxCom, ByVal PI_State As SyoriBtnState)
        '   引数　：PI_BtnIdx           IN  :ボタンインデックス
        '           PI_State            In  : 状態
        '処理使用状態によってボタンの背景色/ラベルの文字色を設定

        Select Case PI_State
            Case SyoriBtnState.CanUse   '処理可能

                m_SyoriBtn(PI_BtnIdx).Enabled = True
                m_SyoriBtn(PI_BtnIdx).BackColor = m_SyoriBtnColor
                m_SyoriLbl(PI_BtnIdx).BackColor = m_SyoriLbl(PI_BtnIdx).Parent.BackColor
                m_SyoriLbl(PI_BtnIdx).ForeColor = System.Drawing.Color.Black
            Case SyoriBtnState.OutOfUse '処理使用不可
                m_SyoriBtn(PI_BtnIdx).Enabled = False
                m_SyoriBtn(PI_BtnIdx).BackColor = m_SyoriBtnColor
                m_SyoriLbl(PI_BtnIdx).BackColor = m_SyoriLbl(PI_BtnIdx).Parent.BackColor
                m_SyoriLbl(PI_BtnIdx).ForeColor = System.Drawing.Color.White
            Case SyoriBtnState.InUse    '処理中
                m_SyoriBtn(PI_BtnIdx).Enabled = False
                m_SyoriBtn(PI_BtnIdx).BackColor = m_SyoriBtnColorInUse
                m_SyoriLbl(PI_BtnIdx).BackColor = m_SyoriLbl(PI_BtnIdx).Parent.BackColor
                m_SyoriLbl(PI_BtnIdx).ForeColor = System.Drawing.Color.White
        End Select
    End Sub
    ''' <summary>  ボタンインデックス    番号  |ボタン|    処理イベント</summary>
    Protected Enum SyoriBtnIdxCom As Integer
        F5 = 0    '   btnF5    SubF5Syori
        F6 = 1    '   btnF6    SubF6Syori
        F7 = 2    '   btnF7    SubF7Syori
        F8 = 3    '   btnF8    SubF8Syori
        F9 = 4    '   btnF9    SubF9Syori
        F10 = 5   '   btnF10   SubF10Syori
        F11 = 6   '   btnF11   SubF11Syori
        F12 = 7   '   btnF12   SubF12Syori
    End Enum

    ''' <summary>
    ''' Only these three values are handled by SyoriBtnChg; any other integer cast to this type is
    ''' ignored there.
    ''' </summary>
    Protected Enum SyoriBtnState As Integer
        InUse = -1  '処理中
        OutOfUse = 0 '処理使用不可
        CanUse = 1  '処理可能
    End Enum

    Public Sub New()



        ' InitializeComponentの呼び出しは必須です。
        InitializeComponent()

        ' Each slot must get the button and label that match its enum member, or SyoriBtnChg would
        ' recolour the wrong key.
        m_SyoriBtn(SyoriBtnIdxCom.F5) = btnF5
        m_SyoriLbl(SyoriBtnIdxCom.F5) = lblF5
        m_SyoriBtn(SyoriBtnIdxCom.F6) = btnF6
        m_SyoriLbl(SyoriBtnIdxCom.F6) = lblF6
        m_SyoriBtn(SyoriBtnIdxCom.F7) = btnF7
        m_SyoriLbl(SyoriBtnIdxCom.F7) = lblF7
        m_SyoriBtn(SyoriBtnIdxCom.F8) = btnF8
        m_SyoriLbl(SyoriBtnIdxCom.F8) = lblF8
        m_SyoriBtn(SyoriBtnIdxCom.F9) = btnF9
        m_SyoriLbl(SyoriBtnIdxCom.F9) = lblF9
        m_SyoriBtn(SyoriBtnIdxCom.F10) = btnF10
        m_SyoriLbl(SyoriBtnIdxCom.F10) = lblF10
        m_SyoriBtn(SyoriBtnIdxCom.F11) = btnF11
        m_SyoriLbl(SyoriBtnIdxCom.F11) = lblF11
        m_SyoriBtn(SyoriBtnIdxCom.F12) = btnF12
        m_SyoriLbl(SyoriBtnIdxCom.F12) = lblF12

        'イメージロゴ
        Dim strLgoPath As String = ""
        Com05_PathBuild(gstrImgDirNm, "formLogo.jpg", strLgoPath)
        If Com05_CheckFileExist(strLgoPath, False) = 0 Then
            Me.picFormLogo.ImageLocation = "file:///" & strLgoPath.Replace("\", "/")
        Else
            Com05_PathBuild(gstrImgDirNm, "formLogo.png", strLgoPath)
            If Com05_CheckFileExist(strLgoPath, False) = 0 Then
                Me.picFormLogo.ImageLocation = "file:///" & strLgoPath.Replace("\", "/")
            Else
                Me.picFormLogo.Visible = False
            End If
        End If

        Dim strParFileName As String = ""
        ' Title colours are read only when the ini path could be built; otherwise the designer
        ' colours stay.
        If Com05_PathBuild(gstrRegDirNm, "FkHanbai.ini", strParFileName) = 0 Then
            '色
            Dim strColor As String = ""
            ' FromHtml accepts values such as "#336699" or a colour name; a value it cannot parse
            ' throws, the exception is swallowed, and the designer colour is kept.
            Call Com05_IniGet(strParFileName, "FRM_COM01", "TitleColorBack", strColor)
            If strColor <> "" Then
                Try
                    Me.lblFrmTitle.BackColor = System.Drawing.ColorTranslator.FromHtml(strColor)
                Catch ex As Exception

                End Try
            End If

            ' Cleared so that the back colour read above cannot carry over as the fore colour.
            strColor = ""
            Call Com05_IniGet(strParFileName, "FRM_COM01", "TitleColorFore", strColor)
            If strColor <> "" Then
                Try
                    Me.lblFrmTitle.ForeColor = System.Drawing.ColorTranslator.FromHtml(strColor)
                Catch ex As Exception

                End Try
            End If
        End If
    End Sub

    ' The window is made before the form is shown. Made during Show, it would take the state its Load
    ' leaves (disabled until the worker is done), and under Mono a window made disabled stays so when
    ' the form is enabled again.
    Protected Overrides Sub SetVisibleCore(ByVal value As Boolean)
        ' Creates the handle only on the first show; later calls skip straight to the base
        ' behaviour.
        If value AndAlso Not Me.IsHandleCreated Then
            Me.CreateHandle()
        End If
        MyBase.SetVisibleCore(value)
    End Sub
End Class
