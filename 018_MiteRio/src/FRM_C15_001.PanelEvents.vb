' Wires this class's controls together and writes change lists to the operation log. The shared
' radio-button handler keeps exactly one of pnlDefault, pnlKaikei, pnlSonota and pnlHyoji visible,
' highlights its button and moves focus into it. The combo-box handlers show, hide or lock related
' controls. The FAQ text boxes rebuild a link label that opens on click. The enmCol values are the
' column indexes of spdMain's sheet that ShowSetumei reads.
Partial Public Class FRM_C15_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Switching buttons raises CheckedChanged for both the old and the new button, but each run
    ''' rebuilds the whole state from whichever button is checked, so the result is the same. The
    ''' Else branch covers RadioButton3 and also the case where none is checked. lblSetumei shows
    ''' only with the default panel.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged, RadioButton3.CheckedChanged, RadioButton4.CheckedChanged

        If RadioButton1.Checked Then
            pnlDefault.Visible = True
            RadioButton1.BackColor = m_colorSelected
            pnlSonota.Visible = False
            RadioButton4.BackColor = gcolorButtonBack
            pnlKaikei.Visible = False
            RadioButton2.BackColor = gcolorButtonBack
            pnlHyoji.Visible = False
            RadioButton3.BackColor = gcolorButtonBack
            ActiveControl = spdMain
            lblSetumei.Visible = True
        ElseIf RadioButton2.Checked Then
            pnlDefault.Visible = False
            RadioButton1.BackColor = gcolorButtonBack
            pnlSonota.Visible = False
            RadioButton4.BackColor = gcolorButtonBack
            pnlKaikei.Visible = True
            RadioButton2.BackColor = m_colorSelected
            pnlHyoji.Visible = False
            RadioButton3.BackColor = gcolorButtonBack
            ActiveControl = cboSIWAKE_BMN
            lblSetumei.Visible = False

        ElseIf RadioButton4.Checked Then
            pnlDefault.Visible = False
            RadioButton1.BackColor = gcolorButtonBack
            pnlSonota.Visible = True
            RadioButton4.BackColor = m_colorSelected
            pnlKaikei.Visible = False
            RadioButton2.BackColor = gcolorButtonBack
            pnlHyoji.Visible = False
            RadioButton3.BackColor = gcolorButtonBack
            ActiveControl = chkNykFuriDenku_Siyo_1
            lblSetumei.Visible = False
        Else
            pnlDefault.Visible = False
            RadioButton1.BackColor = gcolorButtonBack
            pnlSonota.Visible = False
            RadioButton4.BackColor = gcolorButtonBack
            pnlKaikei.Visible = False
            RadioButton2.BackColor = gcolorButtonBack
            pnlHyoji.Visible = True
            RadioButton3.BackColor = m_colorSelected
            ActiveControl = spdHyoji
            lblSetumei.Visible = False

        End If

    End Sub

    Private Sub cboKAIKEI_SOFT_KeyDown(sender As Object, e As KeyEventArgs) Handles cboKAIKEI_SOFT.KeyDown

        ' The Oemtilde key makes the combo editable and makes RadioButton3 visible, giving access
        ' to the pnlHyoji panel through the handler above.
        If e.KeyCode = Keys.Oemtilde Then
            cboKAIKEI_SOFT.ReadOnly = False
            RadioButton3.Visible = True
        End If

    End Sub

    Private Sub cboKAIKEI_SOFT_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboKAIKEI_SOFT.SelectedIndexChanged

        ' Each item's Tag holds a genmKaikeiSoft value. grpBugyo shows only for Bugyo_i, where
        ' pnlBugyoI is also docked to the top.
        Select Case CType(cboKAIKEI_SOFT.SelectedItem.Tag, FKDef.genmKaikeiSoft)
            Case FKDef.genmKaikeiSoft.Yayoi
                grpBugyo.Visible = False
            Case FKDef.genmKaikeiSoft.Bugyo_i
                grpBugyo.Visible = True
                pnlBugyoI.Visible = True
                pnlBugyoI.Dock = DockStyle.Top
            Case Else
                grpBugyo.Visible = False
        End Select

    End Sub

    Private Sub cboOPTION_SIR_KANRI_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboOPTION_SIR_KANRI.SelectedIndexChanged
        ' Index 0 resets both dependent combos to their first item and locks them. Any other index
        ' only unlocks them and keeps their current selections.
        If cboOPTION_SIR_KANRI.SelectedIndex = 0 Then
            cboMIHARAI_OPTION.SelectedIndex = 0
            cboMIHARAI_OPTION.ReadOnly = True
            cboW_SIR_AUTO_OPTION.SelectedIndex = 0
            cboW_SIR_AUTO_OPTION.ReadOnly = True
        Else
            cboMIHARAI_OPTION.ReadOnly = False
            cboW_SIR_AUTO_OPTION.ReadOnly = False
        End If
    End Sub
    Private Sub ShowSetumei(ByVal PI_Row As Integer, ByVal PI_Col As Integer)

        ' Builds the label as the row's KeyNm text in 【】 brackets followed by its Caption text.
        lblSetumei.Text = "【" + spdMain.ActiveSheet.Cells(PI_Row, enmCol.KeyNm).Text + "】" + spdMain.ActiveSheet.Cells(PI_Row, enmCol.Caption).Text

    End Sub

    Private Sub txtFAQ_VerNo_TextChanged(sender As Object, e As EventArgs) Handles txtFAQ_UserId.TextChanged, txtFAQ_VerNo.TextChanged

        ' Either text box changing recomputes the whole link text, so the label always reflects
        ' both current values.
        lblFAQ_Url.Text = GetFAQ_Url(txtFAQ_VerNo.Text, txtFAQ_UserId.Text)

    End Sub

    Private Sub lblFAQ_Url_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblFAQ_Url.LinkClicked

        Dim WW_Err As String = ""
        Try
            ' Opens whatever text the label currently holds with the system's default handler.
            Process.Start(lblFAQ_Url.Text)
        Catch ex As Exception
            ' Frame 0 is this handler itself, so the message names this class and method after the
            ' exception text.
            Dim frm As StackFrame = New StackTrace().GetFrame(0)
            WW_Err = ex.Message + vbCrLf & vbCrLf +
                     frm.GetMethod().ReflectedType.ToString + vbCrLf +
                     frm.GetMethod().Name
        Finally
            ' The warning is shown only when the Catch filled WW_Err.
            If WW_Err <> "" Then
                MessageBox.Show(WW_Err, "運用設定", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub


    Private Enum MyMode As Integer
        InitErr = 0 'スプレッド初期化失敗
        Init = 1
        Kakutei = 2
    End Enum

    ''' <summary>
    ''' Column indexes of spdMain's sheet. ColEnd equals the number of data columns, 8.
    ''' </summary>
    Public Enum enmCol
        UnyoKey = 0
        KeyNm = 1
        UnyoVal = 2
        UnyoValHyoji = 3
        UnyoValNew = 4
        Caption = 5
        HenkoOk = 6
        HyojiOk = 7
        ColEnd = 8
    End Enum

    ''' <summary>
    ''' PI_Kbn 1 groups items into log lines of up to seven. The other values write each item as its
    ''' own log entry.
    ''' </summary>
    Private Sub Opedetail(ByVal PI_list As List(Of String), ByVal PI_Kbn As Integer)
        Dim WW_String = ""
        Try
            If PI_Kbn = 1 Then
                Do
                    WW_String = "導入/規定値設定: "
                    ' With 10 items, the first pass joins items 0 to 6. The second pass stops at i
                    ' = 2, where i equals Count - 1, so the trailing ", " is never added.
                    For i As Integer = 0 To 6
                        WW_String += PI_list(i)
                        If i <> PI_list.Count - 1 And i <> 6 Then
                            WW_String += ", "
                        Else
                            Exit For
                        End If

                    Next
                    ' Items already logged are removed from the caller's list, which ends empty.
                    ' This shrinking is what ends the Do loop.
                    If PI_list.Count >= 7 Then
                        PI_list.RemoveRange(0, 7)
                    Else
                        PI_list.RemoveRange(0, PI_list.Count)
                    End If
                    FK01_WriteOpeLog("更新", WW_String)
                Loop Until PI_list.Count = 0
            ElseIf PI_Kbn = 2 Then
                WW_String = "会計連動: "
                For i As Integer = 0 To PI_list.Count - 1
                    FK01_WriteOpeLog("更新", PI_list(i))
                Next

            Else
                WW_String = "オプション: "
                For i As Integer = 0 To PI_list.Count - 1
                    FK01_WriteOpeLog("更新", PI_list(i))
                Next
            End If
        Catch ex As Exception

        End Try

    End Sub
End Class
