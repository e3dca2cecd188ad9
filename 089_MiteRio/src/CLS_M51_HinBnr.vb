''' <summary>
''' 商品分類マスタ(M51_HIN_BNR)のクラス
''' </summary>
Public Class CLS_M51_HinBnr

    Public m_Com01 As Com01

    ''' <summary>
    ''' Read map with KBN and CD as leading entries. Writes use the longer map inside Write, which
    ''' adds CD1 and CD2.
    ''' </summary>
    Private Const C_MAP As String = "KBN=HIN_BNR_KBN,CD=HIN_BNR_CD,NM=HIN_BNR_NM"
    Private Const C_SQL As String = "SELECT B.*, ISNULL(TNT.TAN_RM, '') AS INPMAN_RM FROM M51_HIN_BNR AS B LEFT JOIN M29_TANTO AS TNT ON TNT.KAISYA_CD = B.KAISYA_CD AND TNT.TAN_CD = B.INPMAN WHERE B.KAISYA_CD = @KAISYA_CD AND HIN_BNR_KBN = @KBN AND (@CD1 = '' OR HIN_BNR_CD1 = @CD1) AND (@CD2 = '' OR HIN_BNR_CD2 = @CD2)"

    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then Throw New Exception("CLS_M51_HinBnr初期化エラー  PI_Com01がNothingです")
        m_Com01 = PI_Com01
    End Sub

    ''' <summary>区分PI_Kbnの商品分類をコード順に読む(PI_Cd1・PI_Cd2は""以外なら上位分類コードの条件)。0:正常、15:データ無し、-255:異常</summary>
    Public Function GetHinBnr(ByVal PI_Kbn As String, ByRef PO_DataList As List(Of MstDef.gtypBnr), ByVal PI_Cd1 As String, ByVal PI_Cd2 As String, ByRef PO_ErrMsg As String) As Integer
        Return MstRead(m_Com01, C_SQL & " ORDER BY HIN_BNR_CD", C_MAP & ",TRK_YMD,MNT_YMD,INPMAN,INPMAN_RM,CNTER", PO_DataList, PO_ErrMsg, "商品分類マスタ", "@KBN", PI_Kbn, "@CD1", PI_Cd1, "@CD2", PI_Cd2)
    End Function

    ''' <summary>区分PI_Kbnの商品分類(入力者略名付き)をコード順にPO_DsのテーブルPI_TableNmに読む。0:正常、15:データ無し、-255:異常</summary>
    Public Function GetHinBnr(ByVal PI_Kbn As String, ByRef PO_Ds As DataSet, ByVal PI_Cd1 As String, ByVal PI_Cd2 As String, ByVal PI_TableNm As String, ByRef PO_ErrMsg As String) As Integer
        Dim ds As New DataSet
        PO_ErrMsg = ""
        ' Reads into a private DataSet so the result table can be renamed before it reaches the
        ' caller.
        Dim rtn As Com01Def.Com01Err = m_Com01.ExecuteAdapterPrm(C_SQL & " ORDER BY HIN_BNR_CD", ds, "@KAISYA_CD", FK01.gstrKaiCd, "@KBN", PI_Kbn, "@CD1", PI_Cd1, "@CD2", PI_Cd2)
        If rtn < Com01Def.Com01Err.Ok Then PO_ErrMsg = "商品分類マスタの読み込みに失敗しました。" : Return -255
        Dim t As DataTable = ds.Tables(0)
        ' The table is removed from ds first because a DataTable may belong to only one DataSet.
        ' PO_Ds.Tables.Add throws if PO_Ds already holds a table named PI_TableNm.
        ds.Tables.Remove(t) : t.TableName = PI_TableNm : PO_Ds.Tables.Add(t)
        ' Com01Err.Inv becomes 15, giving the same codes as the list overload.
        Return If(rtn = Com01Def.Com01Err.Inv, 15, 0)
    End Function

    ''' <summary>区分PI_Kbn・上位分類PI_Cd1/PI_Cd2のコードPI_Cdを1件読む。0:正常、15:データ無し、-255:異常</summary>
    Public Function GetOneHinBnr(ByVal PI_Kbn As String, ByVal PI_Cd As String, ByVal PI_Cd1 As String, ByVal PI_Cd2 As String, ByRef PO_Data As MstDef.gtypBnr, ByRef PO_ErrMsg As String) As Integer
        Dim lst As New List(Of MstDef.gtypBnr)
        PO_Data.Initialize()
        ' When PI_Cd1 and PI_Cd2 are both "", the upper-code conditions drop out, so PI_Kbn and
        ' PI_Cd alone choose the row, and lst(0) is the first one returned.
        Dim rtn As Integer = MstRead(m_Com01, C_SQL & " AND HIN_BNR_CD = @CD", C_MAP, lst, PO_ErrMsg, "商品分類マスタ", "@KBN", PI_Kbn, "@CD1", PI_Cd1, "@CD2", PI_Cd2, "@CD", PI_Cd)
        If rtn = 0 Then PO_Data = lst(0)
        Return rtn
    End Function

    ''' <summary>書き込む1件(区分・コード・上位分類がキー)</summary>
    Private Structure gtypHinBnrRow
        ''' <summary>
        ''' Holds the two upper codes, which are passed separately from gtypBnr, together with the
        ''' fields copied from it. INPMAN is copied in but is not in the write map.
        ''' </summary>
        Dim KBN, CD, CD1, CD2, NM, INPMAN As String
    End Structure

    Private Function Write(ByVal PI_Struct As MstDef.gtypBnr, ByVal PI_Cd1 As String, ByVal PI_Cd2 As String, ByVal PI_Ins As Boolean, ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' The 4 matches the four leading entries KBN, CD, CD1 and CD2, the same columns FncDelete
        ' keys on. Besides those, only NM is mapped.
        Return MstWrite(m_Com01, "M51_HIN_BNR", "KBN=HIN_BNR_KBN,CD=HIN_BNR_CD,CD1=HIN_BNR_CD1,CD2=HIN_BNR_CD2,NM=HIN_BNR_NM", 4,
                        New gtypHinBnrRow With {.KBN = PI_Struct.KBN, .CD = PI_Struct.CD, .CD1 = PI_Cd1, .CD2 = PI_Cd2, .NM = PI_Struct.NM, .INPMAN = PI_Struct.INPMAN}, PI_Ins, PI_CanCommit, PO_ErrMsg, "商品分類マスタ")
    End Function

    ''' <summary>
    ''' PI_Struct is ByRef but is only copied into a gtypHinBnrRow, so the caller's structure is not
    ''' changed here.
    ''' </summary>
    Public Function FncInsert(ByRef PI_Struct As MstDef.gtypBnr, ByVal PI_Cd1 As String, ByVal PI_Cd2 As String, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Return Write(PI_Struct, PI_Cd1, PI_Cd2, True, PI_CanCommit, PO_ErrMsg)
    End Function

    Public Function FncUpdate(ByRef PI_Struct As MstDef.gtypBnr, ByVal PI_Cd1 As String, ByVal PI_Cd2 As String, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Return Write(PI_Struct, PI_Cd1, PI_Cd2, False, PI_CanCommit, PO_ErrMsg)
    End Function

    Public Function FncDelete(ByVal PI_Kbn As String, ByVal PI_Cd As String, ByVal PI_Cd1 As String, ByVal PI_Cd2 As String, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Return MstDelete(m_Com01, "M51_HIN_BNR", PI_CanCommit, PO_ErrMsg, "商品分類マスタ", "HIN_BNR_KBN", PI_Kbn, "HIN_BNR_CD", PI_Cd, "HIN_BNR_CD1", PI_Cd1, "HIN_BNR_CD2", PI_Cd2)
    End Function

End Class
