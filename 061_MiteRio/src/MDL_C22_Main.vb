''' <summary>
''' Starts the program and holds the constants, enums, structures and shared state that the rest of
''' the program reads. Main enables visual styles and sets gstrPgID before calling FK01_Initialize,
''' so the program ID is already assigned when initialization runs. Only when that call returns 0
''' does it write a startup entry, run FRM_C22_001 until the form closes, and then call
''' FK01_Finalize. On any other result, it shows strMsg in a message box only if that message is
''' non-empty. The read and write counters and the error-message list are filled by other code.
''' </summary>
Module MDL_C22_Main
    Public Const C_MSGBOX_TITLE As String = "伝票インポート"
    Public Const C_PG_ID As String = "C22"
    Public Const RTN_OK As Integer = 0
    Public Const RTN_ERR As Integer = -255
    Public Const RTN_CAN As Integer = 100
    Public Const C_KEN4_LEN As Integer = 4
    Public Const C_KEN6_LEN As Integer = 6
    Public Const C_KEN7_LEN As Integer = 7
    Public Const C_KEN8_LEN As Integer = 8
    Public Const C_KEN14_LEN As Integer = 14
    Public Const C_KEN20_LEN As Integer = 20
    Public Const C_KEN100_LEN As Integer = 100
    Public Const C_KEN200_LEN As Integer = 200

    Public Enum Import_FL As Integer
        [ON] = 1
    End Enum

    Public Enum enmTaisyo As Integer
        Jyu = 0
        Uri = 1
        Mit = 2
        Htu = 3
        Sir = 4
        Nyk = 5
        Sha = 6
    End Enum

    Public Enum enmCharactorCode As Integer
        sjis = 0
        utf8 = 1
    End Enum

    Public Structure gtypErrMsg
        Public strErrMsg As String
        Public Sub Initialize()
            strErrMsg = ""
        End Sub
    End Structure

    Public Structure gtypSyoriCnt
        Public ReadCnt As Integer
        Public WriteCnt As Integer
        Public Sub Initialize()
            ReadCnt = 0 : WriteCnt = 0
        End Sub
    End Structure

    Public m_taisyo As enmTaisyo
    Public g_Errmsg As New List(Of gtypErrMsg)

    Sub Main()
        Dim strMsg As String = ""
        Application.EnableVisualStyles()
        gstrPgID = C_PG_ID
        If FK01.FK01_Initialize(True, strMsg) = 0 Then
            FK01.FK01_WriteOpeLog("起動", "")
            Application.Run(New FRM_C22_001)
            FK01.FK01_Finalize()
        ElseIf strMsg <> "" Then
            MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub
End Module
