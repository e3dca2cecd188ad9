' Loads one customer record and its billing-destination record into shared form fields, then
' copies closing days and collection methods into g_SimeYmdChkArgs. The shared structures are
' cleared first, so a failed lookup leaves them empty rather than holding the previous customer's
' values. The function returns 0 on success, passes back 15 from GetOneToksk unchanged, and
' returns -255 for any other failure or an exception.
Imports GrapeCity.Win.Editors
Imports LornefenCommon
Imports VBReport.Viewer
Imports VBReport.Document
Imports VBReport.CellReport
Imports MiteRio.MstDef

Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

#Region "締日、請求先情報取得処理"
    ''' <summary>
    ''' 締日、請求先情報取得処理
    ''' </summary>
    ''' <param name="PI_TokskCd">　得意先コード</param>
    ''' <param name="PI_FindSiyoKbn">　使用区分</param>
    Private Function GetTokskStruct(ByVal PI_TokskCd As String _
                                , ByVal PI_FindSiyoKbn As defFindSiyoKbn) As Integer

        Dim strMsg As String = ""
        ' Set to -255 before the Try so that an exception leaves the failure code as the result.
        GetTokskStruct = -255
        Try
            g_Toksk.Initialize(False)
            g_Seqsk.Initialize(False)
            g_SimeYmdChkArgs.Initialize()
            g_GenbaRec.Initialize()
            ' 対象データ取得
            Dim iRtn As Integer = g_clsTok.GetOneToksk(PI_TokskCd, strMsg, PI_FindSiyoKbn)
            ' Exit Try skips the copying below, but the Finally block still runs.
            If iRtn = 15 Then
                GetTokskStruct = 15
                Exit Try
            ElseIf iRtn <> 0 Then
                ' 取得できなかった場合
                GetTokskStruct = -255
                Exit Try
            Else
                ' 対象データセット
                g_Toksk = g_clsTok.myData
            End If
            ' 請求先情報取得
            g_Seqsk = g_clsTok.OyaData

            ' Slots 0 and 1 come from the billing record, while slots 2 and 3 are always reset to
            ' "00" and blanks.
            With g_SimeYmdChkArgs
                ' 締め日、回収方法コードをセット
                .KAISYU_CD(0) = Trim(g_Seqsk.KAISYU_CD_TUDO)
                .KAISYU_NM(0) = Trim(g_Seqsk.KAISYU_NM_TUDO)
                ' Pads to two digits, so a value of 5 becomes "05" and 25 stays "25".
                .SIME_YMD(1) = CStr(g_Seqsk.SIME_YMD1).PadLeft(2, "0"c)
                .KAISYU_CD(1) = Trim(g_Seqsk.KAISYU_CD1)
                .KAISYU_NM(1) = Trim(g_Seqsk.KAISYU_NM1)
                .SIME_YMD(2) = "00"
                .KAISYU_CD(2) = ""
                .KAISYU_NM(2) = ""
                .SIME_YMD(3) = "00"
                .KAISYU_CD(3) = ""
                .KAISYU_NM(3) = ""
                .KET_MD(0) = Trim(g_Seqsk.CHUKET_MD)
                .KET_KAISYU_CD(0) = Trim(g_Seqsk.CHUKET_KAISYU_CD)
                .KET_KAISYU_NM(0) = Trim(g_Seqsk.CHUKET_KAISYU_NM)
                .KET_MD(1) = Trim(g_Seqsk.HONKET_MD)
                .KET_KAISYU_CD(1) = Trim(g_Seqsk.HONKET_KAISYU_CD)
                .KET_KAISYU_NM(1) = Trim(g_Seqsk.HONKET_KAISYU_NM)
            End With
            GetTokskStruct = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            ' GetFrame(0) is this method's own frame, so the message names this class and this
            ' function.
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                     & sf.GetMethod().ReflectedType.ToString & ControlChars.CrLf _
                     & sf.GetMethod().Name
        Finally
            ' Shows whatever text strMsg holds at this point, including the exception text built
            ' in the Catch block.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function
#End Region
End Class
