Partial Public Class FRM_D11_001

    '明細項目の位置（fldId の番号）
    Private Const FLD_DEL_CHK As Integer = 0, FLD_HIN_CD As Integer = 3, FLD_GRD_NM As Integer = 4, FLD_SOUKO_NM As Integer = 6
    ''' <summary>
    ''' The values are literals, not fldId members, so reordering fldId means updating each one here
    ''' by hand; 18 matches fldId.TANKA and 22 matches fldId.KIHON_TANKA.
    ''' </summary>
    Private Const FLD_SYUKKA_SUR As Integer = 7, FLD_TANKA As Integer = 18, FLD_TANKA_RENTAL As Integer = 22, FLD_TEKI_NM As Integer = 25
    ''' <summary>
    ''' 31 equals fldId.SpdHideFldLstIdx, the hidden delete-check column right after the shown
    ''' columns 0 to 30.
    ''' </summary>
    Private Const SPD_KOSIN_CHK As Integer = 29, FLD_HIDE_IDX As Integer = 31
    ''' <summary>
    ''' The iCol constants restate the same positions, so some share an index with the FLD
    ''' constants, such as 4 and 6.
    ''' </summary>
    Private Const iCol_ROW As Integer = 0, iCol_HIN_NM As Integer = 4, iCol_FUDA As Integer = 5, iCol_SOUKO As Integer = 6, iCol_SU As Integer = 7
    Private Const iCol_TANI As Integer = 8, iCol_HINSYU As Integer = 9, iCol_HIDE_NISSU As Integer = 10, iCol_GENTANKA_HIDE_TEKIYOU_KS_YMD As Integer = 12
    Private Const iCol_HAIT_KBN As Integer = 13, iCol_RENTAL_NISSUU As Integer = 15, iCol_GENTANKA As Integer = 16, iCol_URITANKA As Integer = 18
    Private Const iCol_KIHON_GENTANKA As Integer = 20, iCol_KIHON_URITANKA As Integer = 22, iCol_SIRSAKI As Integer = 24, iCol_KAZEI As Integer = 30, iCol_GYOU As Integer = 31

    ''' <summary>
    ''' C_DbtLIdx at 31 also points at the hidden column.
    ''' </summary>
    Private Enum C_TyFld
        C_Suryo = 7
        C_IttanKeijyoDt = 10
        C_RODT = 12
        C_HaiTKbn = 13
        C_GenTnk = 16
        C_TanKa = 18
        C_KIN = 19
        C_TorkskCd = 24
        C_DbtLIdx = 31
    End Enum

    Private Class FGcSpd_D11
        Public Class FCE
            ''' <summary>
            ''' Numbering starts at 1 and skips 10, 11, 13, 27 and 28.
            ''' </summary>
            Public Enum Index
                SIRCD = 1 : GRPCD = 2 : ZAI_SPEC = 3 : JAN = 4 : TANPIN = 5 : SOUKOCD = 6 : SUURYOU = 7 : GYOUSHU = 8 : HAICHI = 9
                SAIZU = 12 : ZAIKO_YOUHI = 14 : SAIZU_KEISU = 15 : ZAI_TANKA = 16 : ZAI_KINGAKU = 17 : TANKA = 18 : KINGAKU = 19
                NOKI_DATE = 20 : IRISUU = 21 : KEIZOKU_TANKA = 22 : KEIZOKU_KINGAKU = 23 : KASHOU = 24 : BIKOU = 25 : KEITAICD = 26 : KCP = 29 : KCP_FL = 30
            End Enum
        End Class
    End Class

    Private Enum enmSeiqFl
        Sumi = 1
    End Enum
    Private Enum enmDenFl
        Sumi = 1
    End Enum

    ''' <summary>
    ''' Load passes CStr(CbmIn_All), which is "0", to select the matching cboSimeType item.
    ''' </summary>
    Private Const RET_NML As Integer = 0, PROC_OK As Integer = 0, PROC_ERR As Integer = -255, CbmIn_All As Integer = 0
    ''' <summary>
    ''' C_CrLf2 leaves a blank line between the exception text and the method name in Load's error
    ''' message.
    ''' </summary>
    Private Const C_CrLf As String = vbCrLf, C_CrLf2 As String = vbCrLf & vbCrLf

End Class
