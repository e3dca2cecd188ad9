''' <summary>伝票複写の複写先得意先を指定する（g_CopySetting の New_ を設定）</summary>
Public Class FRM_D01_004
    Private ReadOnly m_clsToksk As CLS_M32_Toksk

    Public Sub New(ByRef PI_clsToksk As CLS_M32_Toksk)
        InitializeComponent()
        m_clsToksk = PI_clsToksk
        With g_CopySetting
            lblTokskOld.Text = "複写元：" & .Old_TOKSK_CD.Trim & " " & .Old_TOKSK_NM1
            txtTokskCd_New.Text = .New_TOKSK_CD.Trim
            lblTokskNm_New.Text = .New_TOKSK_NM1
        End With
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim msg As String = ""
        If m_clsToksk.GetOneToksk(txtTokskCd_New.Text.Trim, msg, MstDef.defFindSiyoKbn.SiyoOn) <> 0 Then
            MessageBox.Show(If(msg = "", "得意先が存在しません。", msg), C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtTokskCd_New.Focus()
            Exit Sub
        End If
        With g_CopySetting
            .New_TOKSK_CD = m_clsToksk.myData.CD.Trim
            .New_TOKSK_NM1 = m_clsToksk.myData.NM1.Trim
            .New_TOKSK_NM2 = m_clsToksk.myData.NM2.Trim
        End With
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
