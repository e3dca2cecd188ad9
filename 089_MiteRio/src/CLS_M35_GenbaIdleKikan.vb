''' <summary>
''' 現場別遊休期間マスタ(M35_GENBA_IDLE_KIKAN)のクラス
''' </summary>
Public Class CLS_M35_GenbaIdleKikan

    ''' <summary>
    ''' Label used in read failure messages.
    ''' </summary>
    Private Const C_TBL_NM As String = "現場別遊休期間マスタ"
    ''' <summary>
    ''' All four columns are written. The first three also form the delete key, so a period is
    ''' identified by its site and start date.
    ''' </summary>
    Private Const C_MAP As String = "TOKSK_CD,GENBA_CD,IDLE_KIKAN_FROM,IDLE_KIKAN_TO"
    ''' <summary>
    ''' Both codes are matched by plain equality, with no '' wildcard, so m_Joken.TokskCd and
    ''' GenbaCd must both be set before reading. Sorting by the IDLE_KIKAN_FROM string follows date
    ''' order only when every value uses one fixed-width format.
    ''' </summary>
    Private Const C_SQL As String = "SELECT * FROM M35_GENBA_IDLE_KIKAN WHERE KAISYA_CD = @KAISYA_CD AND TOKSK_CD = @TOKSK AND GENBA_CD = @GENBA ORDER BY IDLE_KIKAN_FROM"

    Public m_Com01 As Com01
    Public m_Joken As gtypSearch

    Public Structure gtypSearch
        Dim TokskCd, GenbaCd As String
        Public Sub Initialize()
            TokskCd = "" : GenbaCd = ""
        End Sub
    End Structure

    Public Structure gtypGenbaIdleKikan
        Dim TOKSK_CD, GENBA_CD, IDLE_KIKAN_FROM, IDLE_KIKAN_TO, TRK_YMD, MNT_YMD, INPMAN As String
        Dim CNTER As Integer
        Dim KousinSiji As MstDef.defKousin
        Public Sub Initialize()
            TOKSK_CD = "" : GENBA_CD = "" : IDLE_KIKAN_FROM = "" : IDLE_KIKAN_TO = "" : TRK_YMD = "" : MNT_YMD = "" : INPMAN = ""
            CNTER = 0 : KousinSiji = MstDef.defKousin.Skip
        End Sub
    End Structure

    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then Throw New Exception("CLS_M35_GenbaIdleKikan初期化エラー  PI_Com01がNothingです")
        m_Com01 = PI_Com01
        ' Both codes start empty, which matches only rows stored with empty codes, so callers fill
        ' m_Joken first.
        m_Joken.Initialize()
    End Sub

    ''' <summary>m_Joken の現場の遊休期間を開始日順に読む。0:正常、15:データ無し、-255:異常</summary>
    Public Function GetGenbaIdleKikan(ByRef PO_DataList As List(Of gtypGenbaIdleKikan), ByRef PO_ErrMsg As String) As Integer
        ' The audit columns and CNTER are read but are not in C_MAP, so FncInsert and FncUpdate do
        ' not send them.
        Return MstRead(m_Com01, C_SQL, C_MAP & ",TRK_YMD,MNT_YMD,INPMAN,CNTER", PO_DataList, PO_ErrMsg, C_TBL_NM, "@TOKSK", m_Joken.TokskCd, "@GENBA", m_Joken.GenbaCd)
    End Function

    ''' <summary>m_Joken の現場の遊休期間をPO_Dsに読む(Excel出力用)。0:正常、15:データ無し、-255:異常</summary>
    Public Function GetKoza(ByRef PO_Ds As DataSet, ByVal PI_TableNm As String, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        ' Same SQL as the list read. @KAISYA_CD is passed explicitly because ExecuteAdapterPrm is
        ' called directly. A negative result becomes -255, no data is returned unchanged, and
        ' anything else gives 0.
        Select Case m_Com01.ExecuteAdapterPrm(C_SQL, PO_Ds, "@KAISYA_CD", FK01.gstrKaiCd, "@TOKSK", m_Joken.TokskCd, "@GENBA", m_Joken.GenbaCd)
            Case Is < Com01Def.Com01Err.Ok
                PO_ErrMsg = C_TBL_NM & "の読み込みに失敗しました。"
                Return -255
            Case Com01Def.Com01Err.Inv
                Return Com01Def.Com01Err.Inv
        End Select
        Return 0
    End Function

    Public Function FncInsert(ByRef PI_Struct As gtypGenbaIdleKikan, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' The True argument selects insert, as opposed to FncUpdate's False. The structure must
        ' carry all three key values: customer, site and start date.
        Return MstWrite(m_Com01, "M35_GENBA_IDLE_KIKAN", C_MAP, 3, PI_Struct, True, PI_CanCommit, PO_ErrMsg, C_TBL_NM)
    End Function

    Public Function FncUpdate(ByRef PI_Struct As gtypGenbaIdleKikan, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Return MstWrite(m_Com01, "M35_GENBA_IDLE_KIKAN", C_MAP, 3, PI_Struct, False, PI_CanCommit, PO_ErrMsg, C_TBL_NM)
    End Function

    Public Function FncDelete(ByVal PI_TokskCd As String, ByVal PI_GenbaCd As String, ByVal PI_From As String, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' PI_From must equal the stored start string exactly, because it is part of the key that
        ' picks the period.
        Return MstDelete(m_Com01, "M35_GENBA_IDLE_KIKAN", PI_CanCommit, PO_ErrMsg, C_TBL_NM, "TOKSK_CD", PI_TokskCd, "GENBA_CD", PI_GenbaCd, "IDLE_KIKAN_FROM", PI_From)
    End Function

End Class
