''' <summary>
''' 配達返却区分マスタ(M37_HAIHEN)のクラス
''' </summary>
Public Class CLS_M37_Haihen

    ''' <summary>
    ''' Connection helper that every read and write in this class goes through. The constructor
    ''' refuses Nothing, so a new instance always starts with one here.
    ''' </summary>
    Public m_Com01 As Com01

    ''' <summary>
    ''' Field list given to MstRead and MstWrite. "CD=HAIHEN_CD" pairs the structure field CD with
    ''' column HAIHEN_CD, and a bare HAIHEN_FL uses one name for both. The first two entries are the
    ''' same two columns FncDelete keys on, which matches the 2 passed to MstWrite.
    ''' </summary>
    Private Const C_MAP As String = "CD=HAIHEN_CD,HAIHEN_FL,NM=HAIHEN_NM"
    ''' <summary>
    ''' The text stops after the WHERE conditions so callers can append either an extra AND
    ''' condition or an ORDER BY. The LEFT JOIN with ISNULL yields INPMAN_RM as '' when the entering
    ''' person has no M29_TANTO row, and the record is still returned.
    ''' </summary>
    Private Const C_SQL As String = "SELECT B.*, ISNULL(TNT.TAN_RM, '') AS INPMAN_RM FROM M37_HAIHEN AS B LEFT JOIN M29_TANTO AS TNT ON TNT.KAISYA_CD = B.KAISYA_CD AND TNT.TAN_CD = B.INPMAN WHERE B.KAISYA_CD = @KAISYA_CD AND B.HAIHEN_FL = @FL"

    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then Throw New Exception("CLS_M37_Haihen初期化エラー  PI_Com01がNothingです")
        m_Com01 = PI_Com01
    End Sub

    ''' <summary>区分PI_Flの全件(入力者略名付き)をコード順に読む。0:正常、15:データ無し、-255:異常</summary>
    Public Function GetHaihen(ByVal PI_Fl As genmHaihenFl, ByRef PO_DataList As List(Of MstDef.gtypBnr), ByRef PO_ErrMsg As String) As Integer
        Return MstRead(m_Com01, C_SQL & " ORDER BY B.HAIHEN_CD", C_MAP & ",TRK_YMD,MNT_YMD,INPMAN,INPMAN_RM,CNTER", PO_DataList, PO_ErrMsg, "配達返却区分マスタ", "@FL", CInt(PI_Fl))
    End Function

    ''' <summary>区分PI_Flの全件(入力者略名付き)をコード順にPO_Dsに読む。0:正常、15:データ無し、-255:異常</summary>
    Public Function GetHaihen(ByVal PI_Fl As genmHaihenFl, ByRef PO_Ds As DataSet, ByVal PI_TableNm As String, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        ' Parameters go as name/value pairs: the company code comes from FK01.gstrKaiCd, and the
        ' flag enum is sent as its Integer value.
        Select Case m_Com01.ExecuteAdapterPrm(C_SQL & " ORDER BY B.HAIHEN_CD", PO_Ds, "@KAISYA_CD", FK01.gstrKaiCd, "@FL", CInt(PI_Fl))
            Case Is < Com01Def.Com01Err.Ok
                PO_ErrMsg = "配達返却区分マスタの読み込みに失敗しました。"
                Return -255
            ' No data is returned as the Com01Err.Inv code itself, not remapped to 15 as
            ' CLS_MstBnr.GetAll does.
            Case Com01Def.Com01Err.Inv
                Return Com01Def.Com01Err.Inv
        End Select
        Return 0
    End Function

    ''' <summary>1件を読む。0:正常、15:データ無し、-255:異常</summary>
    Public Function GetOneHaihen(ByVal PI_Cd As String, ByVal PI_Fl As genmHaihenFl, ByRef PO_Data As MstDef.gtypBnr, ByRef PO_ErrMsg As String) As Integer
        Dim lst As New List(Of MstDef.gtypBnr)
        ' Cleared first, so on 15 or -255 the caller gets a blank structure rather than stale
        ' values.
        PO_Data.Initialize()
        ' Only C_MAP is mapped here, so TRK_YMD, MNT_YMD, INPMAN and CNTER keep their Initialize
        ' values. Code and flag together choose the row.
        Dim rtn As Integer = MstRead(m_Com01, C_SQL & " AND B.HAIHEN_CD = @CD", C_MAP, lst, PO_ErrMsg, "配達返却区分マスタ", "@FL", CInt(PI_Fl), "@CD", PI_Cd)
        If rtn = 0 Then PO_Data = lst(0)
        Return rtn
    End Function

    Public Function FncInsert(ByRef PI_Struct As MstDef.gtypBnr, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Insert and update make the same MstWrite call and differ only in the True/False insert
        ' argument. PI_CanCommit is passed straight through.
        Return MstWrite(m_Com01, "M37_HAIHEN", C_MAP, 2, PI_Struct, True, PI_CanCommit, PO_ErrMsg, "配達返却区分マスタ")
    End Function

    Public Function FncUpdate(ByRef PI_Struct As MstDef.gtypBnr, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Return MstWrite(m_Com01, "M37_HAIHEN", C_MAP, 2, PI_Struct, False, PI_CanCommit, PO_ErrMsg, "配達返却区分マスタ")
    End Function

    Public Function FncDelete(ByVal PI_Cd As String, ByVal PI_Fl As genmHaihenFl, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Return MstDelete(m_Com01, "M37_HAIHEN", PI_CanCommit, PO_ErrMsg, "配達返却区分マスタ", "HAIHEN_CD", PI_Cd, "HAIHEN_FL", CInt(PI_Fl))
    End Function

End Class
