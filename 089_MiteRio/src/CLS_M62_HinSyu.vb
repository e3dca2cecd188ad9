''' <summary>
''' 商品種別マスタ(M62_HIN_SYU)のクラス
''' </summary>
Public Class CLS_M62_HinSyu

    Public m_Com01 As Com01

    Private Const C_TBL_NM As String = "商品種別マスタ"
    ''' <summary>
    ''' The first entry, CD=HIN_SYU_CD, is the single key that matches the 1 given to MstWrite. The
    ''' other names are the same on field and column, and audit columns are appended only for reads.
    ''' </summary>
    Private Const C_MAP As String = "CD=HIN_SYU_CD,NM=HIN_SYU_NM,RM=HIN_SYU_RM,HIN_SYU_BNR,HIN_SYU_UTIWAKE_FL,JUNJO,SEIQ_MEI_BNR_NO,BUGYO_KASI_HJO,BUGYO_KASI_KMK,DAIJIN_KASI_HJO,DAIJIN_KASI_KMK,YAYOI_KASI_HJO,YAYOI_KASI_KMK,SIYO_KBN"
    ''' <summary>
    ''' No joins here; the DataSet overload builds its own joined query.
    ''' </summary>
    Private Const C_SQL As String = "SELECT * FROM M62_HIN_SYU WHERE KAISYA_CD = @KAISYA_CD"

    ''' <summary>
    ''' SIYO_KBN, HIN_SYU_BNR and HIN_SYU_UTIWAKE_FL are enum-typed and mapped from the columns of
    ''' the same names. KousinSiji is in no map and starts as defKousin.Skip.
    ''' </summary>
    Public Structure gtypHinSyu
        Dim CD, NM, RM, BUGYO_KASI_HJO, BUGYO_KASI_KMK, DAIJIN_KASI_HJO, DAIJIN_KASI_KMK, YAYOI_KASI_HJO As String
        Dim YAYOI_KASI_KMK, TRK_YMD, MNT_YMD, INPMAN As String
        Dim JUNJO, SEIQ_MEI_BNR_NO, CNTER As Integer
        Dim SIYO_KBN As FKDef.genmHinSyuSiyo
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
        ' @KIHON 1 keeps every row. When PI_Kihon is False it is sent as 0 and HIN_SYU_CD '061' is
        ' dropped. Rows sort by JUNJO first, with HIN_SYU_CD breaking ties.
        Return MstRead(m_Com01, C_SQL & " AND (@KIHON = 1 OR HIN_SYU_CD <> '061') ORDER BY JUNJO, HIN_SYU_CD", C_MAP & ",TRK_YMD,MNT_YMD,INPMAN,CNTER", PO_DataList, PO_ErrMsg, C_TBL_NM, "@KIHON", If(PI_Kihon, 1, 0))
    End Function

    ''' <summary>商品種別(区分の名称・請求明細分類名付き)をPO_Dsに読む(Excel出力用)。0:正常、15:データ無し、-255:異常</summary>
    Public Function GetHinSyu(ByRef PO_Ds As DataSet, ByVal PI_TableNm As String, ByRef PO_ErrMsg As String, ByVal PI_Kihon As Boolean) As Integer
        PO_ErrMsg = ""
        ' The CASE expressions turn codes into display names: HIN_SYU_BNR 111 gives 日極, and any
        ' code not listed gives ''. SIYO_KBN 1 gives 使用する and every other value gives 使用しない.
        ' ISNULL gives '' when no M38 row matches. The '061' rule and the sort order are the same
        ' as in the list overload.
        Select Case m_Com01.ExecuteAdapterPrm("SELECT M62.*, CASE M62.HIN_SYU_BNR WHEN 0 THEN '販売' WHEN 41 THEN '整備' WHEN 51 THEN '滅失・全損' WHEN 101 THEN '一括' WHEN 102 THEN '日極一括' WHEN 111 THEN '日極' WHEN 121 THEN '月極' WHEN 141 THEN '月極日割' ELSE '' END AS HIN_SYU_BNR_NM," &
                " CASE M62.HIN_SYU_UTIWAKE_FL WHEN 0 THEN 'ﾚﾝﾀﾙ' WHEN 2 THEN '運賃' WHEN 3 THEN '燃料' WHEN 4 THEN '販売' WHEN 5 THEN '整備' WHEN 6 THEN 'その他' ELSE '' END AS HIN_SYU_UTIWAKE_NM," &
                " CASE M62.SIYO_KBN WHEN 1 THEN '使用する' ELSE '使用しない' END AS SIYO_KBN_NM, ISNULL(M38.SEIQ_MEI_BNR_NM, '') AS SEIQ_MEI_BNR_NM FROM M62_HIN_SYU AS M62" &
                " LEFT JOIN M38_SEIQ_MEI_BNR AS M38 ON M38.KAISYA_CD = M62.KAISYA_CD AND M38.SEIQ_MEI_BNR_NO = M62.SEIQ_MEI_BNR_NO" &
                " WHERE M62.KAISYA_CD = @KAISYA_CD AND (@KIHON = 1 OR M62.HIN_SYU_CD <> '061') ORDER BY M62.JUNJO, M62.HIN_SYU_CD", PO_Ds, "@KAISYA_CD", FK01.gstrKaiCd, "@KIHON", If(PI_Kihon, 1, 0))
            Case Is < Com01Def.Com01Err.Ok
                PO_ErrMsg = C_TBL_NM & "の読み込みに失敗しました。"
                Return -255
            Case Com01Def.Com01Err.Inv
                ' No data is returned as the Com01Err.Inv code itself, not as 15.
                Return Com01Def.Com01Err.Inv
        End Select
        Return 0
    End Function

    ''' <summary>商品種別1件を読む。0:正常、15:データ無し、-255:異常</summary>
    Public Function GetOneHinSyu(ByVal PI_Cd As String, ByRef PO_Data As gtypHinSyu, ByRef PO_ErrMsg As String) As Integer
        Dim lst As New List(Of gtypHinSyu)
        PO_Data.Initialize()
        ' Unlike the other single-row reads in these classes, this map includes the audit columns,
        ' so TRK_YMD, MNT_YMD, INPMAN and CNTER come back filled.
        Dim rtn As Integer = MstRead(m_Com01, C_SQL & " AND HIN_SYU_CD = @CD", C_MAP & ",TRK_YMD,MNT_YMD,INPMAN,CNTER", lst, PO_ErrMsg, C_TBL_NM, "@CD", PI_Cd)
        If rtn = 0 Then PO_Data = lst(0)
        Return rtn
    End Function

    Public Function FncInsert(ByRef PI_Struct As gtypHinSyu, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Only C_MAP is written, so the audit fields and KousinSiji of PI_Struct are not among the
        ' mapped columns.
        Return MstWrite(m_Com01, "M62_HIN_SYU", C_MAP, 1, PI_Struct, True, PI_CanCommit, PO_ErrMsg, C_TBL_NM)
    End Function

    Public Function FncUpdate(ByRef PI_Struct As gtypHinSyu, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Return MstWrite(m_Com01, "M62_HIN_SYU", C_MAP, 1, PI_Struct, False, PI_CanCommit, PO_ErrMsg, C_TBL_NM)
    End Function

    Public Function FncDelete(ByVal PI_Cd As String, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Return MstDelete(m_Com01, "M62_HIN_SYU", PI_CanCommit, PO_ErrMsg, C_TBL_NM, "HIN_SYU_CD", PI_Cd)
    End Function

End Class
