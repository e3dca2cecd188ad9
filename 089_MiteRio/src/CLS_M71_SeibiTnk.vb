''' <summary>
''' 整備単価マスタ(M71_SEIBI_TANKA)のクラス
''' </summary>
Public Class CLS_M71_SeibiTnk

    Public m_Com01 As Com01

    Private Const C_TBL_NM As String = "整備単価マスタ"

    Public Structure gtypSeibiTnk
        Dim SEIBI_BNR_CD, SEIBI_NM, HIN_CD, SIRSK_CD, TRK_YMD, MNT_YMD, INPMAN As String
        Dim TANKA, GENTANKA As Decimal
        Dim LINE_NO As Integer

        Public Sub Initialize()
            SEIBI_BNR_CD = "" : SEIBI_NM = "" : HIN_CD = "" : SIRSK_CD = "" : TRK_YMD = "" : MNT_YMD = "" : INPMAN = ""
            TANKA = 0 : GENTANKA = 0 : LINE_NO = 0
        End Sub
    End Structure

    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then Throw New Exception("CLS_M71_SeibiTnk初期化エラー  PI_Com01がNothingです")
        m_Com01 = PI_Com01
    End Sub

    ''' <summary>整備分類の単価行をロックする。0:有り、-150:無し、-255:異常</summary>
    Public Function FncLockMyRec(ByVal PI_SeibiBnrCd As String, ByRef PO_ErrMsg As String) As Integer
        ' -1 means no counter comparison. The lock is by SEIBI_BNR_CD, so all lines of that
        ' category are covered together.
        Return MstLock(m_Com01, "M71_SEIBI_TANKA", C_TBL_NM, PO_ErrMsg, -1, "SEIBI_BNR_CD", PI_SeibiBnrCd)
    End Function

    ''' <summary>整備分類の単価行をPI_Listの行で置き換える(行番号は1から)。0:正常、それ以外:異常</summary>
    Public Function FncUpdate(ByVal PI_SeibiBnrCd As String, ByRef PI_List As List(Of gtypSeibiTnk), ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Dim rtn As Integer
        ' When PI_CanCommit is False, the caller's transaction is used and this method neither
        ' commits nor rolls back.
        If PI_CanCommit AndAlso m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
            PO_ErrMsg = "トランザクションの開始に失敗しました。"
            Return -255
        End If
        ' Delete and inserts both pass False for committing, so only this method's closing step
        ' commits or rolls back. -150 (no rows yet) is accepted so a first registration can
        ' proceed.
        rtn = MstDelete(m_Com01, "M71_SEIBI_TANKA", False, PO_ErrMsg, C_TBL_NM, "SEIBI_BNR_CD", PI_SeibiBnrCd)
        If rtn = -150 Then rtn = 0
        For i As Integer = 0 To PI_List.Count - 1
            ' The first failure stops any further inserts, and its code is what is returned.
            If rtn <> 0 Then Exit For
            Dim t As gtypSeibiTnk = PI_List(i)
            ' The category code and line number are set on a copy, since the structure is a value
            ' type, so PI_List itself is unchanged. Three entries become LINE_NO 1, 2 and 3; an
            ' empty list only removes the category's rows.
            t.SEIBI_BNR_CD = PI_SeibiBnrCd
            t.LINE_NO = i + 1
            ' The 2 matches the two leading key entries, SEIBI_BNR_CD and LINE_NO.
            rtn = MstWrite(m_Com01, "M71_SEIBI_TANKA", "SEIBI_BNR_CD,LINE_NO,SEIBI_NM,HIN_CD,SIRSK_CD,TANKA,GENTANKA", 2, t, True, False, PO_ErrMsg, C_TBL_NM)
        Next
        If PI_CanCommit Then If rtn = 0 Then m_Com01.Commit() Else m_Com01.RollBack()
        Return rtn
    End Function

End Class
