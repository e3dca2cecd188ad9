''' <summary>
''' Shows, when the form loads, the billing party, this and the previous closing date and the
''' previous billed amount (with thousands separators) from g_SansyoInfo in one label.
''' </summary>
Public Class FRM_LU10_002

    Private Sub FRM_LU10_002_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        With g_SansyoInfo
            lblInfo.Text = "請求先　　：" & .SEQSK_CD & " " & .SEQSK_RM & vbCrLf & "今回締日　：" & .KON_SIME_YMD & vbCrLf & _
                           "前回締日　：" & .ST_SEZN_YMD & vbCrLf & "前回請求額：" & .ST_SEZN_KIN.ToString("#,##0")
        End With
    End Sub
End Class
