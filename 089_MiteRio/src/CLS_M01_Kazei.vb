''' <summary>
''' 課税区分マスタ(M01_KAZEI_HD)のクラス
''' </summary>
Public Class CLS_M01_Kazei

    ''' <summary>
    ''' Shared Com01 connection used by every read below; the constructor throws on Nothing, so the
    ''' methods need no check of their own.
    ''' </summary>
    Public m_Com01 As Com01

    Public Structure gtypKazeiHd
        Dim KAZEI, KAZEI_RM As String
        Dim ZEIBUN As Integer

        Public Sub Initialize()
            KAZEI = "" : KAZEI_RM = "" : ZEIBUN = 0
        End Sub
    End Structure

    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then Throw New Exception("CLS_M01_Kazei初期化エラー  PI_Com01がNothingです")
        m_Com01 = PI_Com01
    End Sub

    ''' <summary>全課税区分を税区分・コード順に読む。0:正常、15:データ無し、-255:異常</summary>
    Public Function GetMstLst(ByRef PO_DataList As List(Of gtypKazeiHd), ByVal PI_Opt1 As Boolean, ByRef PO_ErrMsg As String, ByVal PI_Opt2 As Boolean) As Integer
        ' Rows are sorted by ZEIBUN first and then KAZEI, so codes of one tax division come out
        ' together. The column list names the three structure fields MstRead fills. The query has
        ' no company condition.
        Return MstRead(m_Com01, "SELECT * FROM M01_KAZEI_HD ORDER BY ZEIBUN, KAZEI", "KAZEI,KAZEI_RM,ZEIBUN", PO_DataList, PO_ErrMsg, "課税区分マスタ")
    End Function

    ''' <summary>課税区分1件を読む。0:正常、15:データ無し、-255:異常</summary>
    Public Function GetOneMst(ByVal PI_Cd As String, ByRef PO_Data As gtypKazeiHd, ByVal PI_Opt1 As Boolean, ByRef PO_ErrMsg As String, ByVal PI_Opt2 As Boolean) As Integer
        Dim lst As New List(Of gtypKazeiHd)
        PO_Data.Initialize()
        Dim rtn As Integer = MstRead(m_Com01, "SELECT * FROM M01_KAZEI_HD WHERE KAZEI = @CD", "KAZEI,KAZEI_RM,ZEIBUN", lst, PO_ErrMsg, "課税区分マスタ", "@CD", PI_Cd)
        ' PO_Data was reset by Initialize above, so on 15 or -255 the caller gets empty strings
        ' and ZEIBUN 0 rather than stale values; on 0 the first row is taken.
        If rtn = 0 Then PO_Data = lst(0)
        Return rtn
    End Function

End Class
