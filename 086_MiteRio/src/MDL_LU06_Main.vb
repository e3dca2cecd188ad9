''' <summary>
''' Starts the LU06 program: Main stores its program ID, initializes the shared framework and, only
''' when that returns zero, logs startup, runs the main form until it closes and then finalizes.
''' </summary>
Module MDL_LU06_Main
    Public Const C_MSGBOX_TITLE As String = "受注明細表"
    Public Const C_PG_ID As String = "LU06"

    Public Enum enmTaxTori
        Hasuu = 2
    End Enum

    Public Enum enmHosyoSeiq
        Syukko = 0
        Nyuko = 1
        Mukou = 2
    End Enum

    Public Enum enmZeiDen
        Syoshu = 1
    End Enum

    Public Enum enmZeiProc
        BillToto = 0
        DenbanToto = 1
    End Enum

    Public Enum enmSetOyakoFlag
        Oyako = 2
    End Enum

    Public m_Joken As MDL_LU06_001.Joken
    Public m_frmSyori As FRM_COM09_001

    Sub Main()
        Dim strMsg As String = ""
        Application.EnableVisualStyles()
        gstrPgID = C_PG_ID
        If FK01.FK01_Initialize(True, strMsg) = 0 Then
            FK01.FK01_WriteOpeLog("起動", "")
            Application.Run(New FRM_LU06_001)
            FK01.FK01_Finalize()
        ElseIf strMsg <> "" Then
            MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub
End Module
