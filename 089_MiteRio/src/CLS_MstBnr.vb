''' <summary>
''' コード・名称の分類マスタ(MstDef.gtypBnr)のクラスの基底
''' </summary>
Public MustInherit Class CLS_MstBnr

    Public m_Com01 As Com01

    ''' <summary>
    ''' Fixed per derived class at construction. The table and column names are concatenated into
    ''' SQL text and come from the derived constructors' literal arguments.
    ''' </summary>
    Private ReadOnly m_Tbl, m_CdCol, m_Map, m_Sql, m_TblNm As String

    Protected Sub New(ByRef PI_Com01 As Com01, ByVal PI_Tbl As String, ByVal PI_CdCol As String, ByVal PI_NmCol As String, ByVal PI_TblNm As String)
        ' Me.GetType returns the runtime (derived) class, so the message names, for example,
        ' CLS_M41_SirskBnr.
        If PI_Com01 Is Nothing Then Throw New Exception(Me.GetType.Name & "初期化エラー  PI_Com01がNothingです")
        m_Com01 = PI_Com01
        ' For example, M41 passes SIRSK_BNR_CD and SIRSK_BNR_NM, giving
        ' "CD=SIRSK_BNR_CD,NM=SIRSK_BNR_NM". The code entry is the single key, matching the 1 that
        ' FncInsert and FncUpdate pass.
        m_Tbl = PI_Tbl : m_CdCol = PI_CdCol : m_TblNm = PI_TblNm : m_Map = "CD=" & PI_CdCol & ",NM=" & PI_NmCol
        ' The text ends at the company condition so GetAll can append ORDER BY and GetOne can
        ' append an AND on the code column.
        m_Sql = "SELECT B.*, ISNULL(TNT.TAN_RM, '') AS INPMAN_RM FROM " & PI_Tbl & " AS B LEFT JOIN M29_TANTO AS TNT ON TNT.KAISYA_CD = B.KAISYA_CD AND TNT.TAN_CD = B.INPMAN WHERE B.KAISYA_CD = @KAISYA_CD"
    End Sub

    ''' <summary>全件(入力者略名付き)をコード順に読む。0:正常、15:データ無し、-255:異常</summary>
    Protected Function GetAll(ByRef PO_DataList As List(Of MstDef.gtypBnr), ByRef PO_ErrMsg As String) As Integer
        Return MstRead(m_Com01, m_Sql & " ORDER BY B." & m_CdCol, m_Map & ",TRK_YMD,MNT_YMD,INPMAN,INPMAN_RM,CNTER", PO_DataList, PO_ErrMsg, m_TblNm)
    End Function

    ''' <summary>全件(入力者略名付き)をコード順にPO_Dsに読む。0:正常、15:データ無し、-255:異常</summary>
    Protected Function GetAll(ByRef PO_Ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Dim rtn As Com01Def.Com01Err = m_Com01.ExecuteAdapterPrm(m_Sql & " ORDER BY B." & m_CdCol, PO_Ds, "@KAISYA_CD", FK01.gstrKaiCd)
        If rtn < Com01Def.Com01Err.Ok Then PO_ErrMsg = m_TblNm & "の読み込みに失敗しました。" : Return -255
        ' Com01Err.Inv becomes 15, so the DataSet and list reads report no data the same way.
        Return If(rtn = Com01Def.Com01Err.Inv, 15, 0)
    End Function

    ''' <summary>1件を読む。0:正常、15:データ無し、-255:異常</summary>
    Protected Function GetOne(ByVal PI_Cd As String, ByRef PO_Data As MstDef.gtypBnr, ByRef PO_ErrMsg As String) As Integer
        Dim lst As New List(Of MstDef.gtypBnr)
        PO_Data.Initialize()
        ' Only the code/name map is used, so audit fields and INPMAN_RM keep their Initialize
        ' values.
        Dim rtn As Integer = MstRead(m_Com01, m_Sql & " AND B." & m_CdCol & " = @CD", m_Map, lst, PO_ErrMsg, m_TblNm, "@CD", PI_Cd)
        If rtn = 0 Then PO_Data = lst(0)
        Return rtn
    End Function

    Public Function FncInsert(ByRef PI_Struct As MstDef.gtypBnr, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Return MstWrite(m_Com01, m_Tbl, m_Map, 1, PI_Struct, True, PI_CanCommit, PO_ErrMsg, m_TblNm)
    End Function

    Public Function FncUpdate(ByRef PI_Struct As MstDef.gtypBnr, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Return MstWrite(m_Com01, m_Tbl, m_Map, 1, PI_Struct, False, PI_CanCommit, PO_ErrMsg, m_TblNm)
    End Function

    Public Function FncDelete(ByVal PI_Cd As String, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Deletes by the code column alone, the same single key the writes use.
        Return MstDelete(m_Com01, m_Tbl, PI_CanCommit, PO_ErrMsg, m_TblNm, m_CdCol, PI_Cd)
    End Function

End Class
