''' <summary>
''' 仕入先マスタ(M42_SIRSK)のクラス
''' </summary>
Public Class CLS_M42_Sirsk

    ''' <summary>
    ''' Name used in every error message the shared Mst* helpers build for this table.
    ''' </summary>
    Private Const C_TBL_NM As String = "仕入先マスタ"
    ''' <summary>
    ''' Writable columns only. "field=column" entries rename, and bare names are the same on both
    ''' sides. The first entry, CD=SIRSK_CD, is the single key that matches the 1 given to MstWrite.
    ''' Joined names are left out, so writes never touch them.
    ''' </summary>
    Private Const C_MAP As String = "CD=SIRSK_CD,NM1=SIRSK_NM1,NM2=SIRSK_NM2,RM=SIRSK_RM,KM=SIRSK_KM,KEISYO_NM,POST_NO,ADR1,ADR2,TELNO,FAXNO,MAIL,URL,GOTANTOU,BIKOU,BIKOU2,BIKOU3,JIGYOU_CD,EIG_TNT_CD,SIRSK_BNR_CD,SIRSK_KBN1,SIRSK_KBN2,SIRSK_KBN3,SIRSK_KBN4,SIRSK_KBN5,SIHSK_CD,KAISYU_CD1,KAISYU_CD_TUDO,KOZA_CD,SOUSAI_TOKSK_CD,FB_BANK_CD,FB_BANK_KN,FB_BANK_NM,FB_SITEN_CD,FB_SITEN_KN,FB_SITEN_NM,FB_KOZA_NO,FB_KOZA_KN,YAYOI_HJO,BUGYO_TORISK,DAIJIN_HJO,SIRSK_SYUBETU,OYA_FL,SIME_TYPE,SIME_YMD1,TEGATA_SITE,TESUURYO_FL,GENKAKE_FL,TAX_PROC_FL,TAX_HSU_FL,KNG_HSU_FL,TKA_SYURUI,CHU_PRN_FL,FB_FL,FB_FURI_HOU_FL,FB_KOZA_SYU,FB_TAKO_FL,FB_TESURYO_FL,TKA_KAKE_RATE,FB_TESURYO,SIYO_KBN"
    ''' <summary>
    ''' Read map: C_MAP plus the names produced by the joins in C_SQL and the audit columns. A read
    ''' therefore fills fields that FncInsert and FncUpdate then leave out.
    ''' </summary>
    Private Const C_MAP_READ As String = C_MAP & ",SHA_SIM_YMD,KAISYU_NM1,KAISYU_NM_TUDO,EIG_TNT_RM,JIGYOU_RM,SIHSK_RM,KOZA_NM,SOUSAI_TOKSK_RM,SIRSK_BNR_NM,TRK_YMD,MNT_YMD,INPMAN,CNTER"
    ''' <summary>
    ''' Every lookup is a LEFT JOIN within the same company, so a supplier with a missing or
    ''' unmatched reference code still comes back with that name as NULL. M23_KAISYU is joined twice
    ''' (K1, KT), each time on LINE_NO 1 only, and SH joins M42_SIRSK to itself to give the payer's
    ''' short name as SIHSK_RM. The text ends at the company condition so callers append AND clauses
    ''' and ORDER BY.
    ''' </summary>
    Private Const C_SQL As String = "SELECT M42.*, K1.KAISYU_NM AS KAISYU_NM1, KT.KAISYU_NM AS KAISYU_NM_TUDO, M29.TAN_RM AS EIG_TNT_RM, M20.JIGYOU_RM, SH.SIRSK_RM AS SIHSK_RM," &
        " M24.KOZA_NM, M32.TOKSK_RM AS SOUSAI_TOKSK_RM, M41.SIRSK_BNR_NM FROM M42_SIRSK AS M42" &
        " LEFT JOIN M23_KAISYU AS K1 ON K1.KAISYA_CD = M42.KAISYA_CD AND K1.KAISYU_CD = M42.KAISYU_CD1 AND K1.LINE_NO = 1" &
        " LEFT JOIN M23_KAISYU AS KT ON KT.KAISYA_CD = M42.KAISYA_CD AND KT.KAISYU_CD = M42.KAISYU_CD_TUDO AND KT.LINE_NO = 1" &
        " LEFT JOIN M29_TANTO AS M29 ON M29.KAISYA_CD = M42.KAISYA_CD AND M29.TAN_CD = M42.EIG_TNT_CD" &
        " LEFT JOIN M20_JIGYOUSYO AS M20 ON M20.KAISYA_CD = M42.KAISYA_CD AND M20.JIGYOU_CD = M42.JIGYOU_CD" &
        " LEFT JOIN M42_SIRSK AS SH ON SH.KAISYA_CD = M42.KAISYA_CD AND SH.SIRSK_CD = M42.SIHSK_CD" &
        " LEFT JOIN M24_KOZA AS M24 ON M24.KAISYA_CD = M42.KAISYA_CD AND M24.KOZA_CD = M42.KOZA_CD" &
        " LEFT JOIN M32_TOKSK AS M32 ON M32.KAISYA_CD = M42.KAISYA_CD AND M32.TOKSK_CD = M42.SOUSAI_TOKSK_CD" &
        " LEFT JOIN M41_SIRSK_BNR AS M41 ON M41.KAISYA_CD = M42.KAISYA_CD AND M41.SIRSK_BNR_CD = M42.SIRSK_BNR_CD" &
        " WHERE M42.KAISYA_CD = @KAISYA_CD"

    ''' <summary>
    ''' Connection used by every method; the constructor rejects Nothing.
    ''' </summary>
    Public m_Com01 As Com01
    ''' <summary>GetOneSirskで読んだ仕入先と、その支払先(親)</summary>
    Public myData, OyaData As gtypSirsk
    ''' <summary>GetSirskの検索条件</summary>
    Public m_Joken As gtypSearch

    ''' <summary>
    ''' Filter for GetSirsk. An empty JigyouCd drops the office condition, and each *_Like value is
    ''' wrapped in % to make a partial match.
    ''' </summary>
    Public Structure gtypSearch
        Dim JigyouCd, Cd_Like, Km_Like, Nm_Like As String

        Public Sub Initialize()
            JigyouCd = "" : Cd_Like = "" : Km_Like = "" : Nm_Like = ""
        End Sub
    End Structure

    ''' <summary>
    ''' Field names equal the left side or the bare names of C_MAP_READ entries, which is how
    ''' MstRead fills them. KousinSiji appears in neither map.
    ''' </summary>
    Public Structure gtypSirsk
        Dim CD, NM1, NM2, RM, KM, KEISYO_NM, POST_NO, ADR1 As String
        Dim ADR2, TELNO, FAXNO, MAIL, URL, GOTANTOU, BIKOU, BIKOU2 As String
        Dim BIKOU3, JIGYOU_CD, EIG_TNT_CD, SIRSK_BNR_CD, SIRSK_KBN1, SIRSK_KBN2, SIRSK_KBN3, SIRSK_KBN4 As String
        Dim SIRSK_KBN5, SIHSK_CD, KAISYU_CD1, KAISYU_CD_TUDO, KOZA_CD, SOUSAI_TOKSK_CD, FB_BANK_CD, FB_BANK_KN As String
        Dim FB_BANK_NM, FB_SITEN_CD, FB_SITEN_KN, FB_SITEN_NM, FB_KOZA_NO, FB_KOZA_KN, YAYOI_HJO, BUGYO_TORISK As String
        Dim DAIJIN_HJO, TRK_YMD, MNT_YMD, INPMAN, SHA_SIM_YMD, KAISYU_NM1, KAISYU_NM_TUDO, EIG_TNT_RM As String
        Dim JIGYOU_RM, SIHSK_RM, KOZA_NM, SOUSAI_TOKSK_RM, SIRSK_BNR_NM As String
        Dim SIRSK_SYUBETU, OYA_FL, SIME_TYPE, SIME_YMD1, TEGATA_SITE, TESUURYO_FL, GENKAKE_FL, TAX_PROC_FL As Integer
        Dim TAX_HSU_FL, KNG_HSU_FL, TKA_SYURUI, CHU_PRN_FL, FB_FL, FB_FURI_HOU_FL, FB_KOZA_SYU, FB_TAKO_FL As Integer
        Dim FB_TESURYO_FL, CNTER As Integer
        Dim TKA_KAKE_RATE, FB_TESURYO As Decimal
        Dim SIYO_KBN As FKDef.genmSiyoKbn
        Dim KousinSiji As MstDef.defKousin

        ''' <summary>
        ''' Strings are set to "" and numbers to 0, not Nothing, so Trim or comparisons on a field
        ''' no map filled see "" instead of Nothing.
        ''' </summary>
        Public Sub Initialize(Optional ByVal PI_UserMstDef As Boolean = False)
            CD = "" : NM1 = "" : NM2 = "" : RM = "" : KM = "" : KEISYO_NM = "" : POST_NO = "" : ADR1 = ""
            ADR2 = "" : TELNO = "" : FAXNO = "" : MAIL = "" : URL = "" : GOTANTOU = "" : BIKOU = "" : BIKOU2 = ""
            BIKOU3 = "" : JIGYOU_CD = "" : EIG_TNT_CD = "" : SIRSK_BNR_CD = "" : SIRSK_KBN1 = "" : SIRSK_KBN2 = "" : SIRSK_KBN3 = "" : SIRSK_KBN4 = ""
            SIRSK_KBN5 = "" : SIHSK_CD = "" : KAISYU_CD1 = "" : KAISYU_CD_TUDO = "" : KOZA_CD = "" : SOUSAI_TOKSK_CD = "" : FB_BANK_CD = "" : FB_BANK_KN = ""
            FB_BANK_NM = "" : FB_SITEN_CD = "" : FB_SITEN_KN = "" : FB_SITEN_NM = "" : FB_KOZA_NO = "" : FB_KOZA_KN = "" : YAYOI_HJO = "" : BUGYO_TORISK = ""
            DAIJIN_HJO = "" : TRK_YMD = "" : MNT_YMD = "" : INPMAN = "" : SHA_SIM_YMD = "" : KAISYU_NM1 = "" : KAISYU_NM_TUDO = "" : EIG_TNT_RM = ""
            JIGYOU_RM = "" : SIHSK_RM = "" : KOZA_NM = "" : SOUSAI_TOKSK_RM = "" : SIRSK_BNR_NM = ""
            SIRSK_SYUBETU = 0 : OYA_FL = 0 : SIME_TYPE = 0 : SIME_YMD1 = 0 : TEGATA_SITE = 0 : TESUURYO_FL = 0 : GENKAKE_FL = 0 : TAX_PROC_FL = 0
            TAX_HSU_FL = 0 : KNG_HSU_FL = 0 : TKA_SYURUI = 0 : CHU_PRN_FL = 0 : FB_FL = 0 : FB_FURI_HOU_FL = 0 : FB_KOZA_SYU = 0 : FB_TAKO_FL = 0
            FB_TESURYO_FL = 0 : CNTER = 0 : TKA_KAKE_RATE = 0 : FB_TESURYO = 0 : SIYO_KBN = 0
            KousinSiji = MstDef.defKousin.Skip
        End Sub
    End Structure

    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then Throw New Exception("CLS_M42_Sirsk初期化エラー  PI_Com01がNothingです")
        m_Com01 = PI_Com01
        ' With all conditions empty, GetSirsk applies no office filter and uses "%%" patterns.
        m_Joken.Initialize()
    End Sub

    ''' <summary>m_Joken に合う仕入先をコード順に読む。0:正常、15:データ無し、-255:異常</summary>
    Public Function GetSirsk(ByRef PO_DataList As List(Of gtypSirsk), ByRef PO_ErrMsg As String) As Integer
        With m_Joken
            ' Each pattern is "%" & value & "%": Cd_Like "01" becomes "%01%" and matches A012. An
            ' empty value becomes "%%", which matches any non-NULL column; a row with NULL
            ' SIRSK_KM, or with both names NULL, is still left out. A % or _ in a value acts as a
            ' wildcard. The name condition accepts a match in either NM1 or NM2.
            Return MstRead(m_Com01, C_SQL & " AND (@JIGYOU = '' OR M42.JIGYOU_CD = @JIGYOU) AND M42.SIRSK_CD LIKE @CDL AND M42.SIRSK_KM LIKE @KML AND (M42.SIRSK_NM1 LIKE @NML OR M42.SIRSK_NM2 LIKE @NML) ORDER BY M42.SIRSK_CD",
                           C_MAP_READ, PO_DataList, PO_ErrMsg, C_TBL_NM, "@JIGYOU", .JigyouCd, "@CDL", "%" & .Cd_Like & "%", "@KML", "%" & .Km_Like & "%", "@NML", "%" & .Nm_Like & "%")
        End With
    End Function

    ''' <summary>仕入先1件をmyDataに、その支払先をOyaDataに読む。0:正常、15:データ無し、-255:異常</summary>
    Public Function GetOneSirsk(ByVal PI_Cd As String, ByRef PO_ErrMsg As String, Optional ByVal PI_SiyoKbn As MstDef.defFindSiyoKbn = MstDef.defFindSiyoKbn.All) As Integer
        ' One list serves both the supplier read and the payer read.
        Dim lst As New List(Of gtypSirsk), map As String = C_MAP_READ
        ' Both are cleared first, so a failed lookup leaves neither holding a previous supplier.
        myData.Initialize()
        OyaData.Initialize()
        ' PI_SiyoKbn is sent as its Integer value; when that value is -1 the SIYO_KBN condition is
        ' skipped.
        Dim rtn As Integer = MstRead(m_Com01, C_SQL & " AND M42.SIRSK_CD = @CD AND (@SIYO = -1 OR M42.SIYO_KBN = @SIYO)", map, lst, PO_ErrMsg, C_TBL_NM, "@CD", PI_Cd, "@SIYO", CInt(PI_SiyoKbn))
        If rtn <> 0 Then Return rtn
        myData = lst(0)
        ' The payer defaults to the supplier itself. That copy is kept when the supplier is its
        ' own payer or when the payer read returns Com01Err.Inv.
        OyaData = myData
        ' For example, CD "S01" with SIHSK_CD "S01" needs no second query.
        If myData.SIHSK_CD = myData.CD Then Return 0
        ' The payer is read without the usage condition, so a payer marked as not in use is still
        ' loaded.
        rtn = MstRead(m_Com01, C_SQL & " AND M42.SIRSK_CD = @CD", map, lst, PO_ErrMsg, C_TBL_NM, "@CD", myData.SIHSK_CD)
        If rtn = 0 Then OyaData = lst(0)
        ' A payer result equal to Com01Err.Inv is reported as 0, with OyaData left as the copy of
        ' myData. Any other non-zero result goes back to the caller even though myData is already
        ' filled.
        Return If(rtn = Com01Def.Com01Err.Inv, 0, rtn)
    End Function

    ''' <summary>仕入先をロックし、PI_OldCnterが-1以外なら更新カウンタを比べる。0:正常、-100:他で更新、-150:削除済、-255:異常</summary>
    Public Function FncLockMyRec(ByVal PI_Cd As String, ByRef PO_ErrMsg As String, Optional ByVal PI_OldCnter As Integer = -1) As Integer
        ' -1 skips the counter comparison. Passing the CNTER read earlier lets the lock return
        ' -100 when another user has updated the row since.
        Return MstLock(m_Com01, "M42_SIRSK", C_TBL_NM, PO_ErrMsg, PI_OldCnter, "SIRSK_CD", PI_Cd)
    End Function

    Public Function FncInsert(ByRef PI_Struct As gtypSirsk, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' The 1 matches the single key entry CD=SIRSK_CD. Only C_MAP is given, so joined names,
        ' audit fields and KousinSiji are not among the written columns.
        Return MstWrite(m_Com01, "M42_SIRSK", C_MAP, 1, PI_Struct, True, PI_CanCommit, PO_ErrMsg, C_TBL_NM)
    End Function

    Public Function FncUpdate(ByRef PI_Struct As gtypSirsk, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Return MstWrite(m_Com01, "M42_SIRSK", C_MAP, 1, PI_Struct, False, PI_CanCommit, PO_ErrMsg, C_TBL_NM)
    End Function

    Public Function FncDelete(ByVal PI_Cd As String, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Deletes by SIRSK_CD alone; FncCheckOyaSiyo is the check that finds suppliers still
        ' naming this code as their payer.
        Return MstDelete(m_Com01, "M42_SIRSK", PI_CanCommit, PO_ErrMsg, C_TBL_NM, "SIRSK_CD", PI_Cd)
    End Function

    ''' <summary>登録前チェック。エラーの項目を返す(無ければ0件)</summary>
    Public Function FncErrCheck(ByRef PI_Struct As gtypSirsk, ByRef PO_ErrMsg As String) As List(Of MstDef.gtypMstErrCheck)
        Dim lst As New List(Of MstDef.gtypMstErrCheck), e As New MstDef.gtypMstErrCheck
        ' Always cleared; problems are reported only through the returned list.
        PO_ErrMsg = ""
        ' Each check is independent, so every missing item comes back together in the order code,
        ' name 1, short name. Trim makes a value of only spaces count as missing.
        If PI_Struct.CD.Trim = "" Then e.SetValue("仕入先コード", "仕入先コードが入力されていません") : lst.Add(e)
        If PI_Struct.NM1.Trim = "" Then e.SetValue("仕入先名1", "仕入先名1が入力されていません") : lst.Add(e)
        If PI_Struct.RM.Trim = "" Then e.SetValue("仕入先略称", "仕入先略称が入力されていません") : lst.Add(e)
        Return lst
    End Function

    ''' <summary>大文字・小文字違いの同じ仕入先コードがあれば-100</summary>
    Public Function CheckCd_Lower(ByVal PI_Cd As String, ByRef PO_ErrMsg As String) As Integer
        ' The code is trimmed and both sides are compared with LOWER, so "abc" finds an existing
        ' "ABC". The trimmed code is given both as this record's code and as the value, and a
        ' literal "" takes the other-code output, so no code is returned to the caller.
        Return MstOther(m_Com01, "M42_SIRSK", "SIRSK_CD", "LOWER(SIRSK_CD) = LOWER(@V)", PI_Cd.Trim, PI_Cd.Trim, "", PO_ErrMsg, C_TBL_NM)
    End Function

    ''' <summary>他の仕入先の支払先に指定されていれば-100(その仕入先コードをPO_OthCdに)</summary>
    Public Function FncCheckOyaSiyo(ByVal PI_Cd As String, ByRef PO_OthCd As String, ByRef PO_ErrMsg As String) As Integer
        ' PI_Cd is both the record code and the value looked for in SIHSK_CD, so the search is for
        ' suppliers that name PI_Cd as their payer.
        Return MstOther(m_Com01, "M42_SIRSK", "SIRSK_CD", "SIHSK_CD = @V", PI_Cd, PI_Cd, PO_OthCd, PO_ErrMsg, C_TBL_NM)
    End Function

    ''' <summary>弥生補助が他の仕入先で使われていれば-100(その仕入先コードをPO_OthCdに)</summary>
    Public Function FncCheckYayoiHjo(ByVal PI_Cd As String, ByVal PI_Val As String, ByRef PO_OthCd As String, ByRef PO_ErrMsg As String) As Integer
        ' The same pattern serves all three accounting-code checks: PI_Cd is the record being
        ' edited, PI_Val is the value compared with the column, and the supplier code found comes
        ' back in PO_OthCd.
        Return MstOther(m_Com01, "M42_SIRSK", "SIRSK_CD", "YAYOI_HJO = @V", PI_Cd, PI_Val, PO_OthCd, PO_ErrMsg, C_TBL_NM)
    End Function

    ''' <summary>奉行取引先が他の仕入先で使われていれば-100(その仕入先コードをPO_OthCdに)</summary>
    Public Function FncCheckBugyoTorisk(ByVal PI_Cd As String, ByVal PI_Val As String, ByRef PO_OthCd As String, ByRef PO_ErrMsg As String) As Integer
        Return MstOther(m_Com01, "M42_SIRSK", "SIRSK_CD", "BUGYO_TORISK = @V", PI_Cd, PI_Val, PO_OthCd, PO_ErrMsg, C_TBL_NM)
    End Function

    ''' <summary>大臣補助が他の仕入先で使われていれば-100(その仕入先コードをPO_OthCdに)</summary>
    Public Function FncCheckDaijinHjo(ByVal PI_Cd As String, ByVal PI_Val As String, ByRef PO_OthCd As String, ByRef PO_ErrMsg As String) As Integer
        Return MstOther(m_Com01, "M42_SIRSK", "SIRSK_CD", "DAIJIN_HJO = @V", PI_Cd, PI_Val, PO_OthCd, PO_ErrMsg, C_TBL_NM)
    End Function

End Class
