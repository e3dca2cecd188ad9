''' <summary>
''' Lets the user choose which classification kind to work on. The choice goes in and out through
''' the public field m_Taisyo. The Load handler reads m_Taisyo to pre-check the matching radio
''' button, and btnOK writes back the kind for whichever button is checked, so a caller sets the
''' field before showing the form and reads it afterwards. The two Select blocks mirror each other,
''' with radTkBnr paired to CustomerCategory, and must be changed together when a kind is added.
''' </summary>
Public Class CategoryPickerForm

    ''' <summary>
    ''' Serves as both input and output of the dialog: on load it holds the kind to pre-select, and
    ''' only btnOK replaces it, so closing without OK leaves the caller's value unchanged.
    ''' </summary>
    Public m_Taisyo As AuxClassificationForm.enmTaisyo


    Private Sub CategoryPickerForm_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        ' The three item-category buttons take their captions from FK01 globals at load time, so
        ' those strings must be filled before the form is shown.
        radHnBnr1.Text = FK01.gstrHIN_BNR1
        radHnBnr2.Text = FK01.gstrHIN_BNR2
        radHnBnr3.Text = FK01.gstrHIN_BNR3


        ' Any value not listed here falls to Case Else and checks radTkBnr, and that includes
        ' CustomerCategory. For example, ItemCategory2 checks radHnBnr2.
        Select Case m_Taisyo
            Case AuxClassificationForm.enmTaisyo.ShiiresakiCategory
                radSkBnr.Checked = True
            Case AuxClassificationForm.enmTaisyo.ItemCategory1
                radHnBnr1.Checked = True
            Case AuxClassificationForm.enmTaisyo.ItemCategory2
                radHnBnr2.Checked = True
            Case AuxClassificationForm.enmTaisyo.ItemCategory3
                radHnBnr3.Checked = True
            Case AuxClassificationForm.enmTaisyo.SeibiBnr
                radSeibiBnr.Checked = True
            Case AuxClassificationForm.enmTaisyo.Haitatu
                radHaitatu.Checked = True
            Case AuxClassificationForm.enmTaisyo.ReturnType
                radHenkyaku.Checked = True
            Case AuxClassificationForm.enmTaisyo.EstimateRemark
                radMitTekiyo.Checked = True
            Case AuxClassificationForm.enmTaisyo.BillingDetailCategory
                radSeiqMeiBnr.Checked = True
            Case AuxClassificationForm.enmTaisyo.Gotantou
                radGotantou.Checked = True
            Case AuxClassificationForm.enmTaisyo.Remark
                radTekiyou.Checked = True
            Case AuxClassificationForm.enmTaisyo.Tani
                radTani.Checked = True
            Case AuxClassificationForm.enmTaisyo.Keisyo
                radKeisyo.Checked = True
            Case Else
                radTkBnr.Checked = True
        End Select


    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        ' Select Case True runs the first Case whose Checked is True, testing from top to bottom.
        ' When none of the listed buttons is checked, the result is CustomerCategory, which pairs
        ' with the Load handler's Case Else that checks radTkBnr.
        Select Case True
            Case radSkBnr.Checked
                m_Taisyo = AuxClassificationForm.enmTaisyo.ShiiresakiCategory
            Case radHnBnr1.Checked
                m_Taisyo = AuxClassificationForm.enmTaisyo.ItemCategory1
            Case radHnBnr2.Checked
                m_Taisyo = AuxClassificationForm.enmTaisyo.ItemCategory2
            Case radHnBnr3.Checked
                m_Taisyo = AuxClassificationForm.enmTaisyo.ItemCategory3
            Case radSeibiBnr.Checked
                m_Taisyo = AuxClassificationForm.enmTaisyo.SeibiBnr
            Case radHaitatu.Checked
                m_Taisyo = AuxClassificationForm.enmTaisyo.Haitatu
            Case radHenkyaku.Checked
                m_Taisyo = AuxClassificationForm.enmTaisyo.ReturnType
            Case radMitTekiyo.Checked
                m_Taisyo = AuxClassificationForm.enmTaisyo.EstimateRemark
            Case radSeiqMeiBnr.Checked
                m_Taisyo = AuxClassificationForm.enmTaisyo.BillingDetailCategory
            Case radGotantou.Checked
                m_Taisyo = AuxClassificationForm.enmTaisyo.Gotantou
            Case radTekiyou.Checked
                m_Taisyo = AuxClassificationForm.enmTaisyo.Remark
            Case radTani.Checked
                m_Taisyo = AuxClassificationForm.enmTaisyo.Tani
            Case radKeisyo.Checked
                m_Taisyo = AuxClassificationForm.enmTaisyo.Keisyo
            Case Else
                m_Taisyo = AuxClassificationForm.enmTaisyo.CustomerCategory
        End Select

    End Sub
End Class
