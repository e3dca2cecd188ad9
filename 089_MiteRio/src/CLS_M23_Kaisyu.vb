''' <summary>
''' 回収方法マスタ(M23_KAISYU)のクラス
''' </summary>
Public Class CLS_M23_Kaisyu

    Public m_Com01 As Com01

    ''' <summary>回収方法(_1は行1、_2は行2の値)</summary>
    Public Structure gtypKaisyu
        Dim KAISYU_CD As String
        ''' <summary>
        ''' The _2 values come through a LEFT JOIN, so a code that has only a LINE_NO 1 row still
        ''' appears, with NULL in its _2 columns.
        ''' </summary>
        Dim KAISYU_SYU_FL_1, KAISYU_SYU_FL_2 As FKDef.genmKaisyuSyuFl
        Dim KAISYU_MON_1, KAISYU_MON_2, KAISYU_DAY_1, KAISYU_DAY_2, HAIBUN_HOU_FL As Integer
        ''' <summary>
        ''' KIJUN_KIN, HAIBUN_HOU_FL and HAIBUN_RITU are read from the LINE_NO 1 row only.
        ''' </summary>
        Dim KIJUN_KIN, HAIBUN_RITU As Decimal

        Public Sub Initialize()
            KAISYU_CD = ""
            KAISYU_SYU_FL_1 = 0 : KAISYU_SYU_FL_2 = 0 : KAISYU_MON_1 = 0 : KAISYU_MON_2 = 0 : KAISYU_DAY_1 = 0 : KAISYU_DAY_2 = 0 : HAIBUN_HOU_FL = 0 : KIJUN_KIN = 0 : HAIBUN_RITU = 0
        End Sub
    End Structure

    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then Throw New Exception("CLS_M23_Kaisyu初期化エラー  PI_Com01がNothingです")
        m_Com01 = PI_Com01
    End Sub

    ''' <summary>回収方法をコード順に読む(PI_Cdが""なら全件)。0:正常、15:データ無し、-255:異常</summary>
    Public Function GetKaisyu(ByRef PO_DataList As List(Of gtypKaisyu), ByRef PO_ErrMsg As String, ByVal PI_Cd As String, ByVal PI_Kin As Decimal) As Integer
        ' Anchoring on L1.LINE_NO = 1 and joining only LINE_NO 2 gives one result row per code. An
        ' empty PI_Cd makes @CD = '' true, so every code is listed; otherwise at most the one
        ' matching code is returned.
        Return MstRead(m_Com01, "SELECT L1.KAISYU_CD, L1.KAISYU_SYU_FL AS KAISYU_SYU_FL_1, L2.KAISYU_SYU_FL AS KAISYU_SYU_FL_2, L1.KAISYU_MON AS KAISYU_MON_1, L2.KAISYU_MON AS KAISYU_MON_2," &
            " L1.KAISYU_DAY AS KAISYU_DAY_1, L2.KAISYU_DAY AS KAISYU_DAY_2, L1.KIJUN_KIN, L1.HAIBUN_HOU_FL, L1.HAIBUN_RITU FROM M23_KAISYU AS L1" &
            " LEFT JOIN M23_KAISYU AS L2 ON L2.KAISYA_CD = L1.KAISYA_CD AND L2.KAISYU_CD = L1.KAISYU_CD AND L2.LINE_NO = 2" &
            " WHERE L1.KAISYA_CD = @KAISYA_CD AND L1.LINE_NO = 1 AND (@CD = '' OR L1.KAISYU_CD = @CD) ORDER BY L1.KAISYU_CD",
            "KAISYU_CD,KAISYU_SYU_FL_1,KAISYU_SYU_FL_2,KAISYU_MON_1,KAISYU_MON_2,KAISYU_DAY_1,KAISYU_DAY_2,KIJUN_KIN,HAIBUN_HOU_FL,HAIBUN_RITU", PO_DataList, PO_ErrMsg, "回収方法マスタ", "@CD", PI_Cd)
    End Function

    ''' <summary>回収方法を1件読む。0:正常、15:データ無し、-255:異常</summary>
    Public Function GetOneKaisyu(ByVal PI_Cd As String, ByVal PI_Kin As Decimal, ByRef PO_Rec As gtypKaisyu, ByRef PO_ErrMsg As String) As Integer
        Dim lst As New List(Of gtypKaisyu)
        Dim iRtn As Integer = GetKaisyu(lst, PO_ErrMsg, PI_Cd, PI_Kin)
        ' MstRead can return 0 with nothing read, so 0 plus an empty list is turned into Inv; this
        ' keeps lst(0) below from being read on an empty list.
        If iRtn = 0 AndAlso lst.Count = 0 Then iRtn = Com01Err.Inv
        If iRtn = 0 Then PO_Rec = lst(0)
        Return iRtn
    End Function

End Class
