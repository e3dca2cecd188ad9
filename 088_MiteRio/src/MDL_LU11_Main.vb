''' <summary>
''' Starts the listing program and holds the conditions its forms share. Joken gathers the closing
''' date, the layout choice (enmTyohyo), the code ranges and class codes, and the FuyoFukumu and
''' Jogai settings that FRM_LU11_002 edits. m_Joken is the single copy that the forms read and
''' write. Joken.Initialize sets every string to empty, the flags to False and the enums to SeqskCd
''' and None, because a new structure leaves its strings Nothing. Main sets the program id and
''' initializes through FK01. Only on a 0 result does it log the start, run FRM_LU11_001 and then
''' finalize; otherwise it shows FK01's message, if there is one.
''' </summary>
Module MDL_LU11_Main
    Public Const C_MSGBOX_TITLE As String = "請求一覧表"
    Public Const C_PG_ID As String = "LU11"
    Public Const m_iniKeyPrinterNm As String = "ZenkaiPrinter"

    Public Enum enmTyohyo
        SeqskCd = 0
        Tan_SeqskCd
        Bnr1_SeqskCd
        SeqskKm
        Tan_SeqskKm
        Bnr1_SeqskKm
    End Enum

    Public Structure Joken
        Dim SimeYmd As String
        Dim onlyPreSime As Boolean
        Dim Tyohyo As enmTyohyo
        Dim NyukinGrpKbn As String
        Dim JigyouCd As String
        Dim SeqskCdFr As String
        Dim SeqskCdTo As String
        Dim TokskBnrCd As String
        Dim TanCd As String
        Dim TokskKbn1 As String
        Dim TokskKbn2 As String
        Dim TokskKbn3 As String
        Dim TokskKbn4 As String
        Dim TokskKbn5 As String
        Dim FuyoFukumu As Boolean
        Dim Jogai As MDL_FK26_SEIQ.enmFk26Jogai

        Public Sub Initialize()
            SimeYmd = "" : NyukinGrpKbn = "" : JigyouCd = "" : SeqskCdFr = "" : SeqskCdTo = "" : TokskBnrCd = "" : TanCd = ""
            TokskKbn1 = "" : TokskKbn2 = "" : TokskKbn3 = "" : TokskKbn4 = "" : TokskKbn5 = ""
            onlyPreSime = False : Tyohyo = enmTyohyo.SeqskCd : FuyoFukumu = False : Jogai = MDL_FK26_SEIQ.enmFk26Jogai.None
        End Sub
    End Structure

    Public m_Joken As Joken
    Public m_frmSyori As FRM_COM09_001

    Sub Main()
        Dim strMsg As String = ""
        Application.EnableVisualStyles()
        gstrPgID = C_PG_ID
        If FK01.FK01_Initialize(True, strMsg) = 0 Then
            FK01.FK01_WriteOpeLog("起動", "")
            Application.Run(New FRM_LU11_001)
            FK01.FK01_Finalize()
        ElseIf strMsg <> "" Then
            MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub
End Module
