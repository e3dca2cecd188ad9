''' <summary>
''' 現場マスタ(M33_GENBA)のクラス
''' </summary>
Public Class CLS_M33_Genba

    Private Const C_TBL_NM As String = "現場マスタ"
    Private Const C_MAP As String = "TOKSK_CD,CD=GENBA_CD,NM1=GENBA_NM1,NM2=GENBA_NM2,RM=GENBA_RM,KM=GENBA_KM,POST_NO,ADR1,ADR2,TEL1,TEL2,TEL3,MAIL1,MAIL2,MAIL3,GOTANTOU,BIKOU,SIYO_KBN"
    Private Const C_SQL As String = "SELECT * FROM M33_GENBA WHERE KAISYA_CD = @KAISYA_CD AND TOKSK_CD = @TOKSK"

    Public m_Com01 As Com01

    Public Structure gtypGenba
        Dim TOKSK_CD, CD, NM1, NM2, RM, KM, POST_NO, ADR1 As String
        Dim ADR2, TEL1, TEL2, TEL3, MAIL1, MAIL2, MAIL3, GOTANTOU As String
        Dim BIKOU, TRK_YMD, MNT_YMD, INPMAN As String
        Dim CNTER As Integer
        Dim SIYO_KBN As FKDef.genmSiyoKbn
        Dim KousinSiji As MstDef.defKousin

        Public Sub Initialize()
            TOKSK_CD = "" : CD = "" : NM1 = "" : NM2 = "" : RM = "" : KM = "" : POST_NO = "" : ADR1 = ""
            ADR2 = "" : TEL1 = "" : TEL2 = "" : TEL3 = "" : MAIL1 = "" : MAIL2 = "" : MAIL3 = "" : GOTANTOU = ""
            BIKOU = "" : TRK_YMD = "" : MNT_YMD = "" : INPMAN = ""
            CNTER = 0 : SIYO_KBN = 0
            KousinSiji = MstDef.defKousin.Skip
        End Sub
    End Structure

    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then Throw New Exception("CLS_M33_Genba初期化エラー  PI_Com01がNothingです")
        m_Com01 = PI_Com01
    End Sub

    ''' <summary>現場1件を読む。0:正常、15:データ無し、-255:異常</summary>
    Public Function GetOneGenba(ByVal PI_TokskCd As String, ByVal PI_Cd As String, ByRef PO_Data As gtypGenba, ByRef PO_ErrMsg As String, Optional ByVal PI_SiyoKbn As MstDef.defFindSiyoKbn = MstDef.defFindSiyoKbn.All) As Integer
        Dim lst As New List(Of gtypGenba)
        PO_Data.Initialize()
        Dim rtn As Integer = MstRead(m_Com01, C_SQL & " AND GENBA_CD = @CD AND (@SIYO = -1 OR SIYO_KBN = @SIYO)", C_MAP & ",TRK_YMD,MNT_YMD,INPMAN,CNTER", lst, PO_ErrMsg, C_TBL_NM, "@TOKSK", PI_TokskCd, "@CD", PI_Cd, "@SIYO", CInt(PI_SiyoKbn))
        If rtn = 0 Then PO_Data = lst(0)
        Return rtn
    End Function

    ''' <summary>得意先の数字の現場コードの最大+1を返す(読めなければ"")</summary>
    Public Function GetNewGenbaNo(ByVal PI_TokskCd As String) As String
        Dim lst As New List(Of gtypGenba), msg As String = "", no As Long = 0
        If MstRead(m_Com01, C_SQL, "CD=GENBA_CD", lst, msg, C_TBL_NM, "@TOKSK", PI_TokskCd) < 0 Then Return ""
        For Each g As gtypGenba In lst
            If g.CD.Trim <> "" AndAlso g.CD.Trim.All(AddressOf Char.IsDigit) Then no = Math.Max(no, CLng(g.CD))
        Next
        Return CStr(no + 1)
    End Function

    ''' <summary>現場をロックし、PI_OldCnterが-1以外なら更新カウンタを比べる。0:正常、-100:他で更新、-150:削除済、-255:異常</summary>
    Public Function FncLockMyRec(ByVal PI_TokskCd As String, ByVal PI_Cd As String, ByRef PO_ErrMsg As String, Optional ByVal PI_OldCnter As Integer = -1) As Integer
        Return MstLock(m_Com01, "M33_GENBA", C_TBL_NM, PO_ErrMsg, PI_OldCnter, "TOKSK_CD", PI_TokskCd, "GENBA_CD", PI_Cd)
    End Function

    Public Function FncInsert(ByRef PI_Struct As gtypGenba, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Return MstWrite(m_Com01, "M33_GENBA", C_MAP, 2, PI_Struct, True, PI_CanCommit, PO_ErrMsg, C_TBL_NM)
    End Function

    Public Function FncUpdate(ByRef PI_Struct As gtypGenba, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Return MstWrite(m_Com01, "M33_GENBA", C_MAP, 2, PI_Struct, False, PI_CanCommit, PO_ErrMsg, C_TBL_NM)
    End Function

    ''' <summary>登録前チェック。エラーの項目を返す(無ければ0件)</summary>
    Public Function FncErrCheck(ByRef PI_Struct As gtypGenba, ByRef PO_ErrMsg As String) As List(Of MstDef.gtypMstErrCheck)
        Dim lst As New List(Of MstDef.gtypMstErrCheck), e As New MstDef.gtypMstErrCheck
        PO_ErrMsg = ""
        If PI_Struct.TOKSK_CD.Trim = "" Then e.SetValue("得意先コード", "得意先コードが入力されていません") : lst.Add(e)
        If PI_Struct.CD.Trim = "" Then e.SetValue("現場コード", "現場コードが入力されていません") : lst.Add(e)
        If PI_Struct.NM1.Trim = "" Then e.SetValue("現場名1", "現場名1が入力されていません") : lst.Add(e)
        If PI_Struct.RM.Trim = "" Then e.SetValue("現場略称", "現場略称が入力されていません") : lst.Add(e)
        Return lst
    End Function

End Class
