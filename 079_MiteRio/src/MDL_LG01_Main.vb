''' <summary>
''' Starts the product schedule program. It sets program id LG01 and initializes FK01; on a 0 result
''' it logs the start, runs ProductSchedule and finalizes, otherwise it shows any returned message.
''' It also holds m_Joken, the conditions that RentalForecastModule.GetData reads, and six
''' module-wide Color values.
''' </summary>
Module MDL_LG01_Main
    Public Const C_MSGBOX_TITLE As String = "商品予定表"
    Public Const C_PG_ID As String = "LG01"

    Public m_Joken As RentalForecastModule.Joken
    Public m_frmSyori As FRM_COM09_001

    Public m_colorJyuZan As Color = Color.Blue
    Public m_colorSyukkaOkure As Color = Color.DarkOrange
    Public m_colorSyukka As Color = Color.MediumVioletRed
    Public m_colorOkure As Color = Color.Red
    Public m_colorRental As Color = Color.FromArgb(255, 219, 237)
    Public m_colorSeibi As Color = Color.FromArgb(181, 209, 245)

    Sub Main()
        Dim strMsg As String = ""
        Application.EnableVisualStyles()
        gstrPgID = C_PG_ID
        If FK01.FK01_Initialize(True, strMsg) = 0 Then
            FK01.FK01_WriteOpeLog("起動", "")
            Application.Run(New ProductSchedule)
            FK01.FK01_Finalize()
        ElseIf strMsg <> "" Then
            MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub
End Module
