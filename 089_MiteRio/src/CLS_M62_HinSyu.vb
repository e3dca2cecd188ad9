''' <summary>
''' 商品種別マスタ(M62_HIN_SYU)のクラス
''' </summary>
Public Class CLS_M62_HinSyu

    Public m_Com01 As Com01

    Private Const C_TBL_NM As String = "商品種別マスタ"
    Private Const C_MAP As String = "CD=HIN_SYU_CD,NM=HIN_SYU_NM,RM=HIN_SYU_RM,HIN_SYU_BNR,HIN_SYU_UTIWAKE_FL,JUNJO,SEIQ_MEI_BNR_NO,BUGYO_KASI_HJO,BUGYO_KASI_KMK,DAIJIN_KASI_HJO,DAIJIN_KASI_KMK,YAYOI_KASI_HJO,YAYOI_KASI_KMK,SIYO_KBN"
    Private Const C_SQL As String = "SELECT * FROM M62_HIN_SYU WHERE KAISYA_CD = @KAISYA_CD"

    Public Structure gtypHinSyu
        Dim CD, NM, RM, BUGYO_KASI_HJO, BUGYO_KASI_KMK, DAIJIN_KASI_HJO, DAIJIN_KASI_KMK, YAYOI_KASI_HJO As String
        Dim YAYOI_KASI_KMK, TRK_YMD, MNT_YMD, INPMAN As String
        Dim JUNJO, SEIQ_MEI_BNR_NO, CNTER As Integer
        Dim SIYO_KBN As FKDef.genmSiyoKbn
        Dim HIN_SYU_BNR As FKDef.genmHinSyuBnr
        Dim HIN_SYU_UTIWAKE_FL As FKDef.genmHinSyuUtiwakeFl
        Dim KousinSiji As MstDef.defKousin

        Public Sub Initialize()
            CD = "" : NM = "" : RM = "" : BUGYO_KASI_HJO = "" : BUGYO_KASI_KMK = "" : DAIJIN_KASI_HJO = "" : DAIJIN_KASI_KMK = "" : YAYOI_KASI_HJO = ""
            YAYOI_KASI_KMK = "" : TRK_YMD = "" : MNT_YMD = "" : INPMAN = ""
            JUNJO = 0 : SEIQ_MEI_BNR_NO = 0 : CNTER = 0 : SIYO_KBN = 0
            HIN_SYU_BNR = 0 : HIN_SYU_UTIWAKE_FL = 0 : KousinSiji = MstDef.defKousin.Skip
        End Sub
    End Structure

    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then Throw New Exception("CLS_M62_HinSyu初期化エラー  PI_Com01がNothingです")
        m_Com01 = PI_Com01
    End Sub

    ''' <summary>商品種別を順序・コード順に読む(PI_Kihonが False なら仕訳品種基本(061)を除く)。0:正常、15:データ無し、-255:異常</summary>
    Public Function GetHinSyu(ByRef PO_DataList As List(Of gtypHinSyu), ByRef PO_ErrMsg As String, ByVal PI_Kihon As Boolean) As Integer
        Return MstRead(m_Com01, C_SQL & " AND (@KIHON = 1 OR HIN_SYU_CD <> '061') ORDER BY JUNJO, HIN_SYU_CD", C_MAP & ",TRK_YMD,MNT_YMD,INPMAN,CNTER", PO_DataList, PO_ErrMsg, C_TBL_NM, "@KIHON", If(PI_Kihon, 1, 0))
    End Function

    ''' <summary>商品種別1件を読む。0:正常、15:データ無し、-255:異常</summary>
    Public Function GetOneHinSyu(ByVal PI_Cd As String, ByRef PO_Data As gtypHinSyu, ByRef PO_ErrMsg As String) As Integer
        Dim lst As New List(Of gtypHinSyu)
        PO_Data.Initialize()
        Dim rtn As Integer = MstRead(m_Com01, C_SQL & " AND HIN_SYU_CD = @CD", C_MAP & ",TRK_YMD,MNT_YMD,INPMAN,CNTER", lst, PO_ErrMsg, C_TBL_NM, "@CD", PI_Cd)
        If rtn = 0 Then PO_Data = lst(0)
        Return rtn
    End Function

    Public Function FncInsert(ByRef PI_Struct As gtypHinSyu, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Return MstWrite(m_Com01, "M62_HIN_SYU", C_MAP, 1, PI_Struct, True, PI_CanCommit, PO_ErrMsg, C_TBL_NM)
    End Function

    Public Function FncUpdate(ByRef PI_Struct As gtypHinSyu, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Return MstWrite(m_Com01, "M62_HIN_SYU", C_MAP, 1, PI_Struct, False, PI_CanCommit, PO_ErrMsg, C_TBL_NM)
    End Function

    Public Function FncDelete(ByVal PI_Cd As String, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Return MstDelete(m_Com01, "M62_HIN_SYU", "HIN_SYU_CD", PI_Cd, PI_CanCommit, PO_ErrMsg, C_TBL_NM)
    End Function

End Class
