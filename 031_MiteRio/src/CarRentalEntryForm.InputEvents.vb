' Handles the user-input events of the rental entry form: closing, focus, change tracking,
' Enter-key navigation, trimming, and the lookup fields for the slip number, order number, item
' code and the two staff codes. The lookup fields share one path: a drop-down click, a full-width
' space, or Space/F4 all end in that field's KeyDown handler. That handler opens a search dialog
' and copies the chosen row into the form and into m_Target, m_TargetJyu or m_Tanto. Edits
' reported through the shared handlers call ChangeKosinBtnStateToCanUse, and the closing handler
' reads btnF5.Enabled to decide whether to ask before discarding input. Validating handlers clear
' a field and its linked state when its value cannot be resolved.
Imports FK02.FK02
Imports FK03JyuMei2.FK03JyuMei2
Imports FK03Car.FK03Car
Imports FK07.FK07
Imports FK12.FK12

Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports GrapeCity.Win.Interop.Excel
Imports System.Windows.Forms

Partial Public Class CarRentalEntryForm
    Inherits FRM_COM01_001

#Region "定数宣言"

#End Region

    '印刷(指示書)用

#Region "フォームイベント"

#Region "フォームクロージングイベント"
    ''' <summary>
    ''' In the second stage of add or edit mode, an enabled F5 button is taken as unsaved input. The
    ''' user must answer Yes to the discard prompt, or the close is cancelled and nothing below
    ''' runs.
    ''' </summary>
    Private Sub FRM_D17_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Select Case m_Mode
            Case MyMode.Add_2, MyMode.Edit_2
                If btnF5.Enabled Then
                    If System.Windows.Forms.MessageBox.Show("入力内容を破棄して、終了してもよろしいですか？", C_GAMEN_NAME, _
                        MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.Yes Then
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
        End Select

        ' Everything after the prompt is best-effort. An exception anywhere in this block skips
        ' the remaining steps without a message, so later keys such as the window size keep
        ' whatever value the ini file already held.
        Try
            FK01.FK01_WriteOpeLog("終了", "")

            ' Ends the order-line and vehicle-slip search helpers used by the lookup fields before
            ' the settings are written.
            OrderDetailSearch.EndSansyo()

            FK03Car.EndSansyo()

            'オプション設定 画面への書込
            For i As Integer = 0 To 2
                ' Each of the three print-option check boxes is stored as "1" or "0" under its own
                ' key from m_iniKeyInsatuOn. Both m_chkInsatuOn and m_iniKeyInsatuOn must
                ' therefore hold at least three entries.
                If m_chkInsatuOn(i).Checked Then
                    Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, m_iniKeyInsatuOn(i), "1")
                Else
                    Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, m_iniKeyInsatuOn(i), "0")
                End If
            Next
            ' The receipt-date option is stored the same way under the fixed key InziRyosyuYmd.
            If chkInziRyosyuYmd.Checked Then
                Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "InziRyosyuYmd", "1")
            Else
                Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "InziRyosyuYmd", "0")
            End If
            ' When minimized or maximized, the normal bounds are saved.
            Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
            ' WindowState is written as its enum value, while the position and size come from
            ' rctBounds. A form closed while maximized therefore stores WindowState 2 (Maximized)
            ' together with its restored rectangle, not the full-screen one.
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", Me.WindowState)
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", rctBounds.Left)
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", rctBounds.Top)
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", rctBounds.Width)
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", rctBounds.Height)

            ' A non-zero handle identifies the window that opened this form; it is passed back to
            ' FK01_FncToTopGamenEx once the settings are saved.
            If m_Yobidasimoto_Handle <> 0 Then
                FK01.FK01_FncToTopGamenEx(CType(m_Yobidasimoto_Handle, IntPtr), "")
            End If
        Catch ex As Exception
            '' 終了処理では何もしない
        End Try
    End Sub
#End Region

#End Region

#Region "お手入力コントロール系 DropDownOpeningイベント"
    ''' <summary>
    ''' The drop-down buttons of the lookup fields never open a list of their own. The opening is
    ''' cancelled, and a synthetic F4 key press is sent to the matching KeyDown handler, so the
    ''' button and the F4 shortcut show the same search dialog.
    ''' </summary>
    Private Sub NrmCtrl_DropDownOpening(sender As Object, e As DropDownOpeningEventArgs) Handles OrderNoText.DropDownOpening, _
                                                                                        txtDataNo.DropDownOpening, _
                                                                                        txtKasiHinCd.DropDownOpening, _
                                                                                        txtKasiNinTanCdIn.DropDownOpening, _
                                                                                        txtKasiNinTanCdOut.DropDownOpening
        e.Cancel = True

        Dim e2 As KeyEventArgs = New KeyEventArgs(Keys.F4)

        ' The original sender is forwarded, so each KeyDown handler checks ReadOnly and reads text
        ' on the same control it would for a real key press.
        Select Case CType(sender, Control).Name
            Case txtDataNo.Name
                Call txtDataNo_KeyDown(sender, e2)
            Case OrderNoText.Name
                Call txtJyuNo_KeyDown(sender, e2)
            Case txtKasiHinCd.Name
                Call txtKasiHinCd_KeyDown(sender, e2)
            Case txtKasiNinTanCdOut.Name
                Call txtKasiNinTanCdOut_KeyDown(sender, e2)
            Case txtKasiNinTanCdIn.Name
                Call txtKasiNinTanCdIn_KeyDown(sender, e2)
        End Select
    End Sub
#End Region

#Region "お手入力コントロール系 GotFocusイベント"
    ''' <summary>
    ''' On entering any listed control, the help text for that control is shown by its name, and
    ''' date boxes get their whole content selected so typing replaces the old value.
    ''' </summary>
    Private Sub NrmCtl_GotFocus(sender As Object, e As System.EventArgs) _
        Handles OrderNoText.GotFocus, txtDataNo.GotFocus, txtKariNm.GotFocus _
    , cboUntenLicenseSyu.GotFocus, txtUntenLicenseLimitYmd.GotFocus, txtUntenBirthDay.GotFocus, txtUntenLicenseNo.GotFocus _
    , cboUntenLicenceLimitNengo.GotFocus, cboUntenNengo.GotFocus, radSex_Woman.GotFocus, radSex_Man.GotFocus _
    , btnCopyKariuke.GotFocus, txtUntenAdr.GotFocus, txtUntenTel.GotFocus, txtUntenNm.GotFocus _
    , btnPutToksk.GotFocus, txtKariAdr.GotFocus, txtKariTel.GotFocus, txtKasiNinzu.GotFocus _
    , cboKasiMokuteki.GotFocus, txtKasiMemo3.GotFocus, txtKasiMemo2.GotFocus, txtKasiMemo1.GotFocus _
    , cboKasiMiseNmIn.GotFocus, cboKasiMiseNmOut.GotFocus, btnPutKasiwatasi.GotFocus _
    , txtSiyoDiffKyori.GotFocus, txtSiyoDiffMinute.GotFocus, txtSiyoDiffHour.GotFocus _
    , txtSiyoInKyori.GotFocus, txtSiyoInTime.GotFocus, txtSiyoOutKyori.GotFocus, txtSiyoOutTime.GotFocus _
    , btnPutOutYmd.GotFocus, txtKinSasiKin.GotFocus, txtKinMaeKin.GotFocus, txtKinZeikomi.GotFocus _
    , txtKinZeiKin.GotFocus, txtKinZeiRitu.GotFocus, txtKinZeinuki.GotFocus, txtKinHokenKin.GotFocus _
    , txtKinGokei.GotFocus, txtKinHokenNm.GotFocus _
    , txtKinOtherKin3.GotFocus, txtKinOtherNm3.GotFocus, cboKinOtherTitle3.GotFocus _
    , txtKinOtherKin2.GotFocus, txtKinOtherNm2.GotFocus, cboKinOtherTitle2.GotFocus _
    , txtKinOtherKin1.GotFocus, txtKinOtherNm1.GotFocus, cboKinOtherTitle1.GotFocus _
    , txtKinGasTanka.GotFocus, txtKinOverKmKin.GotFocus, txtKinOverKmTanka.GotFocus, txtKinOverKmKm.GotFocus _
    , txtKinOverTanka.GotFocus, txtKinKihonTanka.GotFocus, txtKinOverHour.GotFocus, txtKinKihonHour.GotFocus _
    , txtKinGasKin.GotFocus, txtKinGasLiter.GotFocus, txtKinOverKin.GotFocus, txtKinKihonKin.GotFocus _
    , chkKasiwatasibo.GotFocus, chkRyosyu.GotFocus, chkKasiwatasisyou.GotFocus, chkInziRyosyuYmd.GotFocus _
    , txtKasiHinCd.GotFocus, txtKasiNinTanCdIn.GotFocus, txtKasiNinTanCdOut.GotFocus _
    , txtKasiKikanToTime.GotFocus, txtKasiKikanToYmd.GotFocus, txtKasiKikanFrTime.GotFocus, txtKasiKikanFrYmd.GotFocus _
    , txtRyosyuYmd.GotFocus, txtSiyoInYmd.GotFocus, txtSiyoOutYmd.GotFocus, cboKanriNo.GotFocus _
    , btnF5.GotFocus, btnF6.GotFocus, btnF7.GotFocus, btnF8.GotFocus, btnF9.GotFocus, btnF10.GotFocus, btnF12.GotFocus

        ShowSetumei(CType(sender, Control).Name)

        If TypeOf sender Is Ctl_GcColorDate OrElse TypeOf sender Is Ctl_GcColorDate_NoFormat Then
            CType(sender, Ctl_GcColorDate_NoFormat).SelectAll()
        End If
    End Sub
#End Region

#Region "お手入力コントロール系 Sex_ModifiedChangedイベント"
    ''' <summary>
    ''' Any change of the checked radio button counts as an edit; unlike the handler below, no
    ''' Modified flag is consulted.
    ''' </summary>
    Private Sub Sex_ModifiedChanged(sender As Object, e As EventArgs) Handles radSex_Woman.CheckedChanged, radSex_Man.CheckedChanged
        ChangeKosinBtnStateToCanUse()
    End Sub
#End Region


#Region "お手入力コントロール系 ModifiedChangedイベント"
    Private Sub NrmCtl_ModifiedChanged(sender As Object, e As System.EventArgs) _
    Handles OrderNoText.ModifiedChanged, txtDataNo.ModifiedChanged, txtKariNm.ModifiedChanged _
    , cboUntenLicenseSyu.ModifiedChanged, txtUntenLicenseLimitYmd.ModifiedChanged, txtUntenBirthDay.ModifiedChanged, txtUntenLicenseNo.ModifiedChanged _
    , cboUntenLicenceLimitNengo.ModifiedChanged, cboUntenNengo.ModifiedChanged, txtUntenAdr.ModifiedChanged, txtUntenTel.ModifiedChanged _
    , txtUntenNm.ModifiedChanged, txtKariAdr.ModifiedChanged, txtKariTel.ModifiedChanged, txtKasiNinzu.ModifiedChanged _
    , cboKasiMokuteki.ModifiedChanged, txtKasiMemo3.ModifiedChanged, txtKasiMemo2.ModifiedChanged, txtKasiMemo1.ModifiedChanged _
    , cboKasiMiseNmIn.ModifiedChanged, cboKasiMiseNmOut.ModifiedChanged _
    , txtSiyoDiffKyori.ModifiedChanged, txtSiyoDiffMinute.ModifiedChanged, txtSiyoDiffHour.ModifiedChanged _
    , txtSiyoInKyori.ModifiedChanged, txtSiyoInTime.ModifiedChanged, txtSiyoOutKyori.ModifiedChanged, txtSiyoOutTime.ModifiedChanged _
    , txtKinSasiKin.ModifiedChanged, txtKinMaeKin.ModifiedChanged, txtKinZeikomi.ModifiedChanged, txtKinZeiKin.ModifiedChanged _
    , txtKinZeiRitu.ModifiedChanged, txtKinZeinuki.ModifiedChanged, txtKinHokenKin.ModifiedChanged, txtKinGokei.ModifiedChanged _
    , txtKinHokenNm.ModifiedChanged _
    , txtKinOtherKin3.ModifiedChanged, txtKinOtherNm3.ModifiedChanged, cboKinOtherTitle3.ModifiedChanged _
    , txtKinOtherKin2.ModifiedChanged, txtKinOtherNm2.ModifiedChanged, cboKinOtherTitle2.ModifiedChanged _
    , txtKinOtherKin1.ModifiedChanged, txtKinOtherNm1.ModifiedChanged, cboKinOtherTitle1.ModifiedChanged _
    , txtKinGasTanka.ModifiedChanged, txtKinOverKmKin.ModifiedChanged, txtKinOverKmTanka.ModifiedChanged, txtKinOverKmKm.ModifiedChanged _
    , txtKinOverTanka.ModifiedChanged, txtKinKihonTanka.ModifiedChanged, txtKinOverHour.ModifiedChanged, txtKinKihonHour.ModifiedChanged _
    , txtKinGasKin.ModifiedChanged, txtKinGasLiter.ModifiedChanged, txtKinOverKin.ModifiedChanged, txtKinKihonKin.ModifiedChanged _
    , txtKasiHinCd.ModifiedChanged, txtKasiNinTanCdIn.ModifiedChanged, txtKasiNinTanCdOut.ModifiedChanged _
    , txtKasiKikanToTime.ModifiedChanged, txtKasiKikanToYmd.ModifiedChanged, txtKasiKikanFrTime.ModifiedChanged, txtKasiKikanFrYmd.ModifiedChanged _
    , txtRyosyuYmd.ModifiedChanged, txtSiyoInYmd.ModifiedChanged, txtSiyoOutYmd.ModifiedChanged, cboKanriNo.ModifiedChanged

        ' The handler runs whenever the Modified state changes, but only a control that now
        ' reports Modified = True enables the update state. Lookups that set Modified back to
        ' False after filling a value therefore do not trigger it through this path.
        Dim bModify As Boolean = False
        ' Select Case True takes the first matching control type in the order written. A sender of
        ' any other type leaves bModify False and is ignored.
        Select Case True
            Case TypeOf sender Is Ctl_GcColorText : bModify = CType(sender, Ctl_GcColorText).Modified
            Case TypeOf sender Is Ctl_GcColorNum : bModify = CType(sender, Ctl_GcColorNum).Modified
            Case TypeOf sender Is Ctl_GcColorDate : bModify = CType(sender, Ctl_GcColorDate).Modified
            Case TypeOf sender Is Ctl_GcColorDate_NoFormat : bModify = CType(sender, Ctl_GcColorDate_NoFormat).Modified
            Case TypeOf sender Is Ctl_GcColorCombo : bModify = CType(sender, Ctl_GcColorCombo).Modified
            Case TypeOf sender Is Ctl_GcCdBox : bModify = CType(sender, Ctl_GcCdBox).Modified
        End Select
        If bModify Then
            ChangeKosinBtnStateToCanUse()
        End If
    End Sub
#End Region

#Region "お手入力コントロール系 KeyDownイベント"
    Private Sub NrmCtl_KeyDown(sender As Object, e As KeyEventArgs) _
    Handles txtKariNm.KeyDown, cboUntenLicenseSyu.KeyDown _
    , txtUntenLicenseLimitYmd.KeyDown, txtUntenBirthDay.KeyDown, txtUntenLicenseNo.KeyDown _
    , cboUntenLicenceLimitNengo.KeyDown, cboUntenNengo.KeyDown, radSex_Woman.KeyDown, radSex_Man.KeyDown _
    , txtUntenAdr.KeyDown, txtUntenTel.KeyDown, txtUntenNm.KeyDown, txtKariAdr.KeyDown, txtKariTel.KeyDown, txtKasiNinzu.KeyDown _
    , cboKasiMokuteki.KeyDown, txtKasiMemo3.KeyDown, txtKasiMemo2.KeyDown, txtKasiMemo1.KeyDown _
    , cboKasiMiseNmIn.KeyDown, cboKasiMiseNmOut.KeyDown _
    , txtSiyoDiffKyori.KeyDown, txtSiyoDiffMinute.KeyDown, txtSiyoDiffHour.KeyDown _
    , txtSiyoInKyori.KeyDown, txtSiyoInTime.KeyDown, txtSiyoOutKyori.KeyDown, txtSiyoOutTime.KeyDown _
    , txtKinSasiKin.KeyDown, txtKinMaeKin.KeyDown, txtKinZeikomi.KeyDown, txtKinZeiKin.KeyDown _
    , txtKinZeiRitu.KeyDown, txtKinZeinuki.KeyDown, txtKinHokenKin.KeyDown, txtKinGokei.KeyDown, txtKinHokenNm.KeyDown _
    , txtKinOtherKin3.KeyDown, txtKinOtherNm3.KeyDown, cboKinOtherTitle3.KeyDown _
    , txtKinOtherKin2.KeyDown, txtKinOtherNm2.KeyDown, cboKinOtherTitle2.KeyDown _
    , txtKinOtherKin1.KeyDown, txtKinOtherNm1.KeyDown, cboKinOtherTitle1.KeyDown _
    , txtKinGasTanka.KeyDown, txtKinOverKmKin.KeyDown, txtKinOverKmTanka.KeyDown, txtKinOverKmKm.KeyDown _
    , txtKinOverTanka.KeyDown, txtKinKihonTanka.KeyDown, txtKinOverHour.KeyDown, txtKinKihonHour.KeyDown _
    , txtKinGasKin.KeyDown, txtKinGasLiter.KeyDown, txtKinOverKin.KeyDown, txtKinKihonKin.KeyDown _
    , chkKasiwatasibo.KeyDown, chkRyosyu.KeyDown, chkKasiwatasisyou.KeyDown, chkInziRyosyuYmd.KeyDown _
    , txtKasiKikanToTime.KeyDown, txtKasiKikanToYmd.KeyDown, txtKasiKikanFrTime.KeyDown, txtKasiKikanFrYmd.KeyDown _
    , txtRyosyuYmd.KeyDown, txtSiyoInYmd.KeyDown, txtSiyoOutYmd.KeyDown, cboKanriNo.KeyDown

        ' While a custom control's list is dropped down, keys are left to that control and no
        ' focus move happens.
        If CtlDef.GetCustomControlIsDroppedDown(sender) Then
            Exit Sub
        End If

        Dim kc As Keys = e.KeyCode
        Select Case kc
            ' Enter moves focus forward, and Shift+Enter moves it backward, through
            ' SetFocusToNextControl, except for two fields that have fixed jumps.
            Case Keys.Enter
                Select Case CType(sender, Control).Name
                    ' After the borrower contact address, focus goes to the driver name field.
                    Case txtKariAdr.Name
                        ' 表示＞連絡先入力　→　貸渡人入力へ
                        e.Handled = True
                        Me.ActiveControl = txtUntenNm
                        txtUntenNm.Focus()

                    ' After the licence type, focus skips to the rental period start date instead
                    ' of the next control in tab order.
                    Case cboUntenLicenseSyu.Name
                        e.Handled = True
                        Me.ActiveControl = txtKasiKikanFrYmd
                        txtKasiKikanFrYmd.Focus()

                    Case Else
                        e.Handled = True
                        ' Not e.Shift chooses the direction; the sender's own TabStop value is
                        ' passed along with it.
                        SetFocusToNextControl(Me, sender, Not e.Shift, CType(sender, Control).TabStop, True)

                End Select

            Case Else

        End Select
    End Sub
#End Region

#Region "お手入力コントロール系 KeyPressイベント"
    ''' <summary>
    ''' A full-width space typed into a lookup field is swallowed. It is then replayed as a Space
    ''' key to that field's KeyDown handler, so it opens the search just as a half-width space does.
    ''' </summary>
    Private Sub txtNrmCtrl_KeyPress(sender As Object, e As KeyPressEventArgs) Handles _
        OrderNoText.KeyPress _
    , txtDataNo.KeyPress _
    , txtKasiHinCd.KeyPress, txtKasiNinTanCdIn.KeyPress, txtKasiNinTanCdOut.KeyPress

        Dim keyAsc As String = e.KeyChar

        If keyAsc = "　" Then
            '２バイトのスペースは受け付けない
            e.Handled = True


            Dim e2 As KeyEventArgs = New KeyEventArgs(Keys.Space)

            Select Case CType(sender, Control).Name
                Case txtDataNo.Name
                    Call txtDataNo_KeyDown(sender, e2)
                Case OrderNoText.Name
                    Call txtJyuNo_KeyDown(sender, e2)
                Case txtKasiHinCd.Name
                    Call txtKasiHinCd_KeyDown(sender, e2)
                Case txtKasiNinTanCdOut.Name
                    Call txtKasiNinTanCdOut_KeyDown(sender, e2)
                Case txtKasiNinTanCdIn.Name
                    Call txtKasiNinTanCdIn_KeyDown(sender, e2)

            End Select
        End If
    End Sub
#End Region

#Region "お手入力コントロール系 Validatingイベント"
    ''' <summary>
    ''' Leading and trailing spaces are removed from free-text and combo entries when focus leaves
    ''' them; for example, " ABC " becomes "ABC". Senders of any other type are left unchanged.
    ''' </summary>
    Private Sub txtNrmCtl_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) _
        Handles _
                   txtKariNm.Validating, cboUntenLicenseSyu.Validating, txtUntenLicenseNo.Validating, cboUntenLicenceLimitNengo.Validating, txtUntenAdr.Validating, txtUntenTel.Validating _
                 , txtUntenNm.Validating, txtKariAdr.Validating, txtKariTel.Validating, cboKasiMokuteki.Validating, txtKasiMemo3.Validating, txtKasiMemo2.Validating, txtKasiMemo1.Validating _
                 , cboKasiMiseNmIn.Validating, cboKasiMiseNmOut.Validating, txtKinHokenNm.Validating _
                 , txtKinOtherNm3.Validating, cboKinOtherTitle3.Validating, txtKinOtherNm2.Validating, cboKinOtherTitle2.Validating, txtKinOtherNm1.Validating, cboKinOtherTitle1.Validating

        Select Case True
            Case TypeOf sender Is Ctl_GcColorText
                With CType(sender, Ctl_GcColorText)
                    .Text = .Text.Trim
                End With

            Case TypeOf sender Is Ctl_GcColorCombo
                With CType(sender, Ctl_GcColorCombo)
                    .Text = .Text.Trim
                End With


        End Select

    End Sub
#End Region


#Region "伝票番号イベント"
    ''' <summary>
    ''' Space/F4 opens the vehicle slip search, and Enter acts according to the current mode. In
    ''' both cases, the first stage of edit or delete loads the record once a number is known and
    ''' advances to the second stage.
    ''' </summary>
    Private Sub txtDataNo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtDataNo.KeyDown
        Dim dtCar As New List(Of gtypFK03Car)
        Dim retInt As Integer

        Select Case e.KeyCode
            Case Keys.Space, Keys.F4
                If txtDataNo.ReadOnly = False Then
                    e.Handled = True

                    ' The search fills dtCar, and a return value of 0 means a row was chosen; only
                    ' dtCar(0) is used.
                    retInt = FK03Car.ShowSansyo(Me, dtCar, False, False)
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    If retInt = 0 Then
                        txtDataNo.Text = dtCar(0).DATA_NO
                        ' Modified is reset so txtDataNo_Validating does not look the chosen
                        ' number up a second time.
                        txtDataNo.Modified = False
                        m_Target.DATA_NO = dtCar(0).DATA_NO
                        ' m_bAutoDenpyoBox is set True after a selection from the dialog and False
                        ' after a cancelled search.
                        m_bAutoDenpyoBox = True

                        Select Case m_Mode
                            Case MyMode.Edit_1
                                Call LoadRecordForMode(MyMode.Edit_2)
                            Case MyMode.Delete_1
                                Call LoadRecordForMode(MyMode.Delete_2)
                        End Select
                    Else
                        m_bAutoDenpyoBox = False
                    End If

                End If

            Case Keys.Enter
                Select Case m_Mode
                    ' In Add_1, Enter resets the form for a new entry and switches to Add_2
                    ' without any slip lookup.
                    Case MyMode.Add_1
                        '20190306 line_no追加-S
                        ResetForAddMode()
                        '20190306 line_no追加-E
                        Call SubChangeMode(MyMode.Add_2)
                        Exit Sub

                    Case MyMode.Edit_1, MyMode.Delete_1
                        ' In the first stage of edit or delete, Enter runs validation immediately
                        ' instead of waiting for focus to leave.
                        Dim wDataNoOld As String = txtDataNo.Text
                        ' Nothing is passed for the event args; txtDataNo_Validating never reads
                        ' them.
                        Call txtDataNo_Validating(sender, Nothing)
                        ' If validation wiped a number the user had typed, the search dialog is
                        ' opened so a valid one can be picked. A number that was already empty
                        ' before Enter skips this step.
                        If wDataNoOld <> "" AndAlso txtDataNo.Text = "" Then
                            ' 元に戻したときは伝番BOXを表示
                            e.Handled = True
                            retInt = FK03Car.ShowSansyo(Me, dtCar, False, False)
                            FK01.FK01_FncToTopGamen(Me.Handle, "")
                            If retInt = 0 Then
                                With dtCar(0)
                                    txtDataNo.Text = .DATA_NO
                                    txtDataNo.Modified = False
                                End With
                                m_Target.DATA_NO = dtCar(0).DATA_NO
                                m_bAutoDenpyoBox = True

                            Else
                                m_bAutoDenpyoBox = False

                            End If
                        End If

                        ' A non-empty number, whether typed and verified or picked from the
                        ' dialog, loads the record and advances to Edit_2 or Delete_2.
                        If txtDataNo.Text <> "" Then
                            e.Handled = True
                            Select Case m_Mode
                                Case MyMode.Edit_1
                                    Call LoadRecordForMode(MyMode.Edit_2)
                                Case Else
                                    Call LoadRecordForMode(MyMode.Delete_2)
                            End Select
                        End If

                End Select

                ' In any other mode, or when no number is present, Enter simply moves focus
                ' onward.
                If Not e.Handled Then
                    e.Handled = True
                    SetFocusToNextControl(Me, sender, Not e.Shift, CType(sender, Control).TabStop, True)
                End If

            Case Else

        End Select
    End Sub

    ''' <summary>
    ''' Acts only after a manual edit, and the lookup runs only in Edit_1 or Delete_1. A hit
    ''' rewrites the text to the stored DATA_NO and copies it into m_Target. A miss, an empty box,
    ''' or a value of 0 clears both the text and m_Target.
    ''' </summary>
    Private Sub txtDataNo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDataNo.Validating
        Dim strErrMsg As String = ""
        Dim retInt As Integer
        Dim datCar As New CarRentalRepository.CarRentalRecord

        If txtDataNo.Modified Then

            Select Case m_Mode
                Case MyMode.Edit_1, MyMode.Delete_1
                    If txtDataNo.Text <> "" AndAlso CInt(txtDataNo.Text) <> 0 Then
                        retInt = carSlipClass.GetOneDenpyo(CInt(txtDataNo.Text), datCar, strErrMsg)

                        If retInt = 0 Then
                            txtDataNo.Text = datCar.DATA_NO
                            m_Target.DATA_NO = datCar.DATA_NO

                        Else
                            txtDataNo.Text = ""
                            m_Target.Initialize()

                            ' Any non-zero result other than 15 shows the returned error text; a
                            ' result of 15 clears the field without a message.
                            If retInt <> 15 Then
                                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End If
                        End If
                    Else
                        txtDataNo.Text = ""
                        m_Target.Initialize()
                    End If
            End Select

            ' Modified is reset in every mode, so a further Validating does nothing until the user
            ' edits the box again.
            txtDataNo.Modified = False
        End If
    End Sub
#End Region
#Region "受注番号イベント"
    ''' <summary>
    ''' Space/F4 opens the order-line search, seeded with the trimmed current text. Enter always
    ''' jumps to the borrower name field, whatever the search outcome.
    ''' </summary>
    Private Sub txtJyuNo_KeyDown(sender As Object, e As KeyEventArgs) Handles OrderNoText.KeyDown
        Dim dtJyuMei2 As New List(Of OrderDetailRow)
        Dim retInt As Integer

        Select Case e.KeyCode
            Case Keys.Space, Keys.F4
                e.Handled = True

                ' Only the first returned row is used, and its order number, line number and key
                ' fields are copied into the form.
                retInt = OrderDetailSearch.ShowSansyo(Me, 7, 4, dtJyuMei2, "", Trim(OrderNoText.Text))
                FK01.FK01_FncToTopGamen(Me.Handle, "")
                If retInt = 0 Then
                    OrderNoText.Text = dtJyuMei2(0).OrderNo
                    OrderNoText.Modified = False

                    lblLineNo.Text = CStr(dtJyuMei2(0).LINE_NO)


                    ' m_TargetJyu is reset before copying, so any field not set here keeps its
                    ' initial value rather than a value from an earlier selection.
                    With m_TargetJyu
                        .Initialize()

                        .JDATA_NO = dtJyuMei2(0).JDATA_NO

                        .JYU_NO = dtJyuMei2(0).OrderNo
                        .JMEI_SEQ = dtJyuMei2(0).JMEI_SEQ
                        .LINE_NO = dtJyuMei2(0).LINE_NO
                        .START_YMD = dtJyuMei2(0).START_YMD
                        .TOKSK_CD = dtJyuMei2(0).TOKSK_CD
                        .HIN_CD = dtJyuMei2(0).ProductCode
                        .KIKAKU = dtJyuMei2(0).Spec

                        .HENK_YMD = dtJyuMei2(0).HENK_YMD

                    End With

                    ' The three copy buttons become usable only once an order line is chosen;
                    ' txtJyuNo_Validating disables them again.
                    btnPutToksk.Enabled = True
                    btnPutKasiwatasi.Enabled = True
                    btnPutOutYmd.Enabled = True

                End If

            Case Keys.Enter
                e.Handled = True
                Me.ActiveControl = txtKariNm
                txtKariNm.Focus()

            Case Else

        End Select
    End Sub

    ''' <summary>
    ''' Any manual edit of the order number discards it. The box, m_TargetJyu, the line label and
    ''' the three copy buttons are all cleared. An order line can therefore be set only through the
    ''' search, which leaves Modified False so this handler does nothing.
    ''' </summary>
    Private Sub txtJyuNo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles OrderNoText.Validating

        If OrderNoText.Modified Then
            m_TargetJyu.Initialize()
            OrderNoText.Text = ""
            OrderNoText.Modified = False

            '明細行の情報系クリア
            lblLineNo.Text = ""
            btnPutToksk.Enabled = False
            btnPutKasiwatasi.Enabled = False
            btnPutOutYmd.Enabled = False

        End If

    End Sub

#End Region


#Region "貸渡品"
    ''' <summary>
    ''' Double-click opens the product master program for the current code when the user has
    ''' permission, the same as F3.
    ''' </summary>
    Private Sub txtKasiHinCd_DoubleClick(sender As Object, e As EventArgs) Handles txtKasiHinCd.DoubleClick
        If FK01_Kengen_CanUse(m_nKyokaKbn_HinMst) = True Then
            KickMstExe_NoWait("商品登録", C_HINMST_PGID, C_HINMST_EXENAME, txtKasiHinCd.Text.Trim)
        End If
    End Sub

    ''' <summary>
    ''' F3 opens the product master, Space/F4 searches and checks the product code, and Enter moves
    ''' focus. Any exception is caught and shown with this method's name.
    ''' </summary>
    Private Sub txtKasiHinCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtKasiHinCd.KeyDown
        Dim wMsg As String = ""
        Dim dtHin As New gtypSearchCondHin

        Try

            Select Case e.KeyCode
                Case Keys.F3
                    If FK01_Kengen_CanUse(m_nKyokaKbn_HinMst) = True Then
                        e.Handled = True
                        KickMstExe_NoWait("商品登録", C_HINMST_PGID, C_HINMST_EXENAME, txtKasiHinCd.Text.Trim)
                    End If


                Case Keys.F4, Keys.Space
                    If txtKasiHinCd.ReadOnly = False Then
                        e.Handled = True
                        ' A search result of 0 means a product was found; the result is read from
                        ' gusrFK02_Hin rather than dtHin.
                        gusrFK02_HinCdTop = txtKasiHinCd.Text
                        '２番に品番が入っていた場合はチェック
                        If FK02.FK02_Search_Hin(txtKasiHinCd.Text, True, dtHin, FK02.FK02Siyokbn.SiyoOn) = 0 Then
                            ' A product different from the current text marks an edit, clears the
                            ' managed-number combo, and refreshes the vehicle labels before the
                            ' type check below.
                            If txtKasiHinCd.Text <> gusrFK02_Hin.HIN_CD Then
                                ChangeKosinBtnStateToCanUse()
                                '機番を空にする
                                cboKanriNo.Text = ""
                                SetLabel_CarInfo()
                            End If
                            ' Only products whose KIZAI_FL equals the car value are accepted;
                            ' otherwise the code is cleared with a warning. Because the check runs
                            ' after the combo was cleared, a rejected product still leaves
                            ' cboKanriNo empty.
                            If gusrFK02_Hin.KIZAI_FL <> FKDef.genmKizaiFl.Car Then
                                MessageBox.Show("機材タイプ＝車両の商品を指定してください", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                txtKasiHinCd.Text = ""
                                Exit Sub
                            End If
                            With gusrFK02_Hin
                                txtKasiHinCd.Text = .HIN_CD

                                txtKasiHinCd.Modified = False

                                'コンボ詰め替え
                                If cboKanriNo.Items.Count = 0 OrElse DirectCast(cboKanriNo.DataSource, DataTable).Select("HIN_CD ='" & .HIN_CD & "'", "").Length = 0 Then
                                    FK04_SetCombo_KanriNo(.HIN_CD, txtKasiKikanFrYmd.Text, cboKanriNo, Nothing)
                                End If

                            End With

                        End If
                    End If

                Case Keys.Enter
                    e.Handled = True
                    SetFocusToNextControl(Me, sender, Not e.Shift, CType(sender, Control).TabStop, True)

            End Select
        Catch ex As Exception
            ' GetFrame(0) is this handler's own frame, so the message ends with this class and
            ' method name.
            Dim stack As New StackTrace()
            Dim sf As StackFrame = stack.GetFrame(0)
            wMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Acts only after a manual edit. A found product normalises the code and refills the combo if
    ''' needed. An unknown code clears both the code and the combo. An empty code clears the combo
    ''' and reloads it for an empty product code. The vehicle labels are refreshed in every case.
    ''' </summary>
    Private Sub txtKasiHinCd_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtKasiHinCd.Validating

        Dim dtHin As New gtypSearchCondHin

        If txtKasiHinCd.Modified Then
            If txtKasiHinCd.Text <> "" Then
                '２番に品番が入っていた場合はチェック
                If FK02_Search_Hin(txtKasiHinCd.Text, True, dtHin, FK02Siyokbn.SiyoOn) = 0 Then
                    If txtKasiHinCd.Text <> gusrFK02_Hin.HIN_CD Then
                        ChangeKosinBtnStateToCanUse()
                    End If
                    With gusrFK02_Hin
                        txtKasiHinCd.Text = .HIN_CD

                        'コンボ詰め替え
                        If cboKanriNo.Items.Count = 0 OrElse DirectCast(cboKanriNo.DataSource, DataTable).Select("HIN_CD ='" & .HIN_CD & "'", "").Length = 0 Then
                            FK04_SetCombo_KanriNo(.HIN_CD, txtKasiKikanFrYmd.Text, cboKanriNo, Nothing)
                        End If

                    End With

                    SetLabel_CarInfo()
                Else

                    txtKasiHinCd.Text = ""
                    cboKanriNo.Text = ""

                    SetLabel_CarInfo()


                End If
            Else
                txtKasiHinCd.Text = ""
                'コンボ詰め替え
                cboKanriNo.Text = ""
                FK04_SetCombo_KanriNo(txtKasiHinCd.Text, txtKasiKikanFrYmd.Text, cboKanriNo, Nothing)

                SetLabel_CarInfo()

            End If

            ' Modified is reset so the checks above run once per edit.
            txtKasiHinCd.Modified = False

        End If
    End Sub


    ''' <summary>
    ''' F3 opens the single-item master program when permitted. It passes the product code from
    ''' txtKasiHinCd, not the combo text, and reports exceptions the same way as the product field.
    ''' </summary>
    Private Sub cboKanriNo_KeyDown(sender As Object, e As KeyEventArgs) Handles cboKanriNo.KeyDown
        Dim wMsg As String = ""

        Try
            Select Case e.KeyCode
                Case Keys.F3
                    If FK01_Kengen_CanUse(m_nKyokaKbn_Tanpin) = True Then
                        e.Handled = True
                        KickMstExe_NoWait("単品登録", C_TANPIN_PGID, C_TANPIN_EXENAME, txtKasiHinCd.Text.Trim)
                    End If
            End Select
        Catch ex As Exception
            Dim stack As New StackTrace()
            Dim sf As StackFrame = stack.GetFrame(0)
            wMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
#End Region


#Region "貸渡人　＜社員＞"
    ''' <summary>
    ''' Space/F4 searches staff limited to m_sKnskInitJigyouCd. A hit shows the code and name and
    ''' then runs the field's Validating handler at once; Enter moves to the next control.
    ''' </summary>
    Private Sub txtKasiNinTanCdOut_KeyDown(sender As Object, e As KeyEventArgs) Handles txtKasiNinTanCdOut.KeyDown
        Select Case e.KeyCode
            Case Keys.Space, Keys.F4

                If Not txtKasiNinTanCdOut.ReadOnly Then
                    e.Handled = True

                    If FK02_Search_Tanto(txtKasiNinTanCdOut.Text, True, FK02Siyokbn.SiyoOn, "", m_sKnskInitJigyouCd) = 0 Then
                        ' A code different from the current text counts as an edit.
                        If txtKasiNinTanCdOut.Text <> gusrFK02_Tanto.TAN_CD Then
                            ' 担変更
                            ChangeKosinBtnStateToCanUse()
                        End If

                        ' m_Tanto is also written by the other staff field, so it holds the staff
                        ' member picked most recently in either one.
                        m_Tanto = gusrFK02_Tanto

                        With m_Tanto
                            txtKasiNinTanCdOut.Text = .TAN_CD
                            txtKasiNinTanCdOut.Modified = False

                            lblKasiNinTanNmOut.Text = .TAN_NM
                        End With

                        ' The event args are passed as Nothing when this field's Validating
                        ' handler is run directly.
                        txtKasiNinTanCdOut_Validating(txtKasiNinTanCdOut, Nothing)
                    End If
                End If

            Case Keys.Enter
                e.Handled = True
                SetFocusToNextControl(Me, sender, Not e.Shift, CType(sender, Control).TabStop, True)

        End Select
    End Sub

#End Region
#Region "貸渡人　＜その他＞"
    ''' <summary>
    ''' Works like the other staff field, searching staff within m_sKnskInitJigyouCd and storing a
    ''' hit in m_Tanto. Enter does not follow tab order here.
    ''' </summary>
    Private Sub txtKasiNinTanCdIn_KeyDown(sender As Object, e As KeyEventArgs) Handles txtKasiNinTanCdIn.KeyDown
        Select Case e.KeyCode
            Case Keys.Space, Keys.F4

                If Not txtKasiNinTanCdIn.ReadOnly Then
                    e.Handled = True

                    If FK02_Search_Tanto(txtKasiNinTanCdIn.Text, True, FK02Siyokbn.SiyoOn, "", m_sKnskInitJigyouCd) = 0 Then
                        If txtKasiNinTanCdIn.Text <> gusrFK02_Tanto.TAN_CD Then
                            ' 担変更
                            ChangeKosinBtnStateToCanUse()
                        End If

                        m_Tanto = gusrFK02_Tanto

                        With m_Tanto
                            txtKasiNinTanCdIn.Text = .TAN_CD
                            txtKasiNinTanCdIn.Modified = False

                            lblKasiNinTanNmIn.Text = .TAN_NM
                        End With

                        ' As with the other staff field, its Validating handler runs right after a
                        ' successful pick, with Nothing for the event args.
                        txtKasiNinTanCdIn_Validating(txtKasiNinTanCdIn, Nothing)
                    End If
                End If

            Case Keys.Enter
                e.Handled = True
                ' Enter from this field goes straight to the usage-out date instead of the next
                ' tab stop.
                Me.ActiveControl = txtSiyoOutYmd
                txtSiyoOutYmd.Focus()

        End Select
    End Sub

#End Region



End Class
