''' <summary>
''' 得意先マスタ(M32_TOKSK)のクラス
''' </summary>
Public Class CLS_M32_Toksk

    ''' <summary>
    ''' Label placed in error messages, e.g. the "in use" text of FncCheck_HenkZan.
    ''' </summary>
    Private Const C_TBL_NM As String = "得意先マスタ"
    ''' <summary>
    ''' Columns that FncInsert and FncUpdate write and the getters read. An entry field=column maps
    ''' a structure field to a differently named column (NM1=TOKSK_NM1). A bare name such as POST_NO
    ''' is the same on both sides.
    ''' </summary>
    Private Const C_MAP As String = "CD=TOKSK_CD,NM1=TOKSK_NM1,NM2=TOKSK_NM2,RM=TOKSK_RM,KM=TOKSK_KM,KEISYO_NM,POST_NO,ADR1,ADR2,TELNO,FAXNO,MAIL,URL,GOTANTOU,BIKOU,BIKOU2,BIKOU3,JIGYOU_CD,EIG_TNT_CD,TOKSK_BNR_CD,TOKSK_KBN1,TOKSK_KBN2,TOKSK_KBN3,TOKSK_KBN4,TOKSK_KBN5,SEQSK_CD,KAISYU_CD1,KAISYU_CD_TUDO,CHUKET_KAISYU_CD,CHUKET_MD,HONKET_KAISYU_CD,HONKET_MD,KOZA_CD,YSN_T_DAY,YSN_R_DAY,SOUSAI_SIRSK_CD,NYUKIN_GRP_KBN,IRAININ_NM,JIDO_BANK_CD,JIDO_BANK_NM,JIDO_SITEN_CD,JIDO_SITEN_NM,JIDO_KOZA_NO,JIDO_MEIGI,YAYOI_HJO,BUGYO_TORISK,DAIJIN_HJO,TOKSK_SYUBETU,OYA_FL,SIME_TYPE,SIME_YMD1,TEGATA_SITE,TESUURYO_FL,GENKAKE_FL,TAX_PROC_FL,TAX_HSU_FL,KNG_HSU_FL,TAX_GENBA_BETU,TKA_SYURUI,TKA_SYURUI_KIHON,TKA_SYURUI_RENT,NHN_PRN_FL,NHNSEQ_PRN_FL,SEK_PRN_FL,KENSYU_PRN_FL,HIKITORI_PRN_FL,HOSYO_SEIQ_FL,HOSYO_NISSU,JIDO_HIKI_YOUHI,JIDO_HIKI_KOZA_FL,JIDO_KOZA_SYU,TKA_KAKE_RATE,TKA_KAKE_RATE_KIHON,TKA_KAKE_RATE_RENT,YSN_T_GAK,YSN_R_GAK,SIYO_KBN"
    ''' <summary>
    ''' Adds the fields that are only read: billing state, names produced by the joins in C_SQL, and
    ''' the audit columns. The write methods pass C_MAP, so these values are never written back from
    ''' the structure.
    ''' </summary>
    Private Const C_MAP_READ As String = C_MAP & ",SEIQ_FL,SEIQ_SIM_YMD,SEIQ_KAKUTEI_YMD,KAISYU_NM1,KAISYU_NM_TUDO,CHUKET_KAISYU_NM,HONKET_KAISYU_NM,EIG_TNT_RM,KOZA_NM,SEQSK_RM,SOUSAI_SIRSK_RM,TOKSK_BNR_NM,TRK_YMD,MNT_YMD,INPMAN,CNTER,JIGYOU_RM"
    ''' <summary>
    ''' Every join is a LEFT JOIN, so a customer whose linked code has no master row still comes
    ''' back, with that name missing. The four M23 joins take the LINE_NO 1 row of each collection
    ''' code, and SQ joins M32_TOKSK to itself to fetch the billing customer's short name. Callers
    ''' add their conditions by appending " AND ..." after the WHERE.
    ''' </summary>
    Private Const C_SQL As String = "SELECT M32.*, K1.KAISYU_NM AS KAISYU_NM1, KT.KAISYU_NM AS KAISYU_NM_TUDO, KC.KAISYU_NM AS CHUKET_KAISYU_NM, KH.KAISYU_NM AS HONKET_KAISYU_NM," &
        " M29.TAN_RM AS EIG_TNT_RM, M24.KOZA_NM, SQ.TOKSK_RM AS SEQSK_RM, M42.SIRSK_RM AS SOUSAI_SIRSK_RM, M31.TOKSK_BNR_NM, M20.JIGYOU_RM FROM M32_TOKSK AS M32" &
        " LEFT JOIN M20_JIGYOUSYO AS M20 ON M20.KAISYA_CD = M32.KAISYA_CD AND M20.JIGYOU_CD = M32.JIGYOU_CD" &
        " LEFT JOIN M23_KAISYU AS K1 ON K1.KAISYA_CD = M32.KAISYA_CD AND K1.KAISYU_CD = M32.KAISYU_CD1 AND K1.LINE_NO = 1" &
        " LEFT JOIN M23_KAISYU AS KT ON KT.KAISYA_CD = M32.KAISYA_CD AND KT.KAISYU_CD = M32.KAISYU_CD_TUDO AND KT.LINE_NO = 1" &
        " LEFT JOIN M23_KAISYU AS KC ON KC.KAISYA_CD = M32.KAISYA_CD AND KC.KAISYU_CD = M32.CHUKET_KAISYU_CD AND KC.LINE_NO = 1" &
        " LEFT JOIN M23_KAISYU AS KH ON KH.KAISYA_CD = M32.KAISYA_CD AND KH.KAISYU_CD = M32.HONKET_KAISYU_CD AND KH.LINE_NO = 1" &
        " LEFT JOIN M29_TANTO AS M29 ON M29.KAISYA_CD = M32.KAISYA_CD AND M29.TAN_CD = M32.EIG_TNT_CD" &
        " LEFT JOIN M24_KOZA AS M24 ON M24.KAISYA_CD = M32.KAISYA_CD AND M24.KOZA_CD = M32.KOZA_CD" &
        " LEFT JOIN M32_TOKSK AS SQ ON SQ.KAISYA_CD = M32.KAISYA_CD AND SQ.TOKSK_CD = M32.SEQSK_CD" &
        " LEFT JOIN M42_SIRSK AS M42 ON M42.KAISYA_CD = M32.KAISYA_CD AND M42.SIRSK_CD = M32.SOUSAI_SIRSK_CD" &
        " LEFT JOIN M31_TOKSK_BNR AS M31 ON M31.KAISYA_CD = M32.KAISYA_CD AND M31.TOKSK_BNR_CD = M32.TOKSK_BNR_CD" &
        " WHERE M32.KAISYA_CD = @KAISYA_CD"

    ''' <summary>
    ''' Passed to every Mst* helper and used directly for the raw UPDATE and existence queries.
    ''' </summary>
    Public m_Com01 As Com01
    ''' <summary>GetOneTokskで読んだ得意先と、その請求先(親)</summary>
    Public myData, OyaData As gtypToksk
    ''' <summary>GetTokskの検索条件(SimeType: 1 月締 4 都度、TaxProcKbn: 1 請求時 2 伝票毎 8 なし の和、0は全て)</summary>
    Public m_Joken As gtypSearch

    ''' <summary>
    ''' For the code and date fields, an empty string means no condition, and 0 does the same for
    ''' the two bit sets. Each *_Like field is wrapped in % by GetToksk, so it also matches anything
    ''' when empty.
    ''' </summary>
    Public Structure gtypSearch
        Dim SiyoKbn As MstDef.defFindSiyoKbn
        Dim SimeType, TaxProcKbn As Integer
        Dim SeqskCd, Simebi, Adr_Like, TokskBnrCd, EigTntCd, JigyouCd, Cd_Like, Km_Like, Nm_Like As String

        Public Sub Initialize()
            SiyoKbn = MstDef.defFindSiyoKbn.All : SimeType = 0 : TaxProcKbn = 0
            SeqskCd = "" : Simebi = "" : Adr_Like = "" : TokskBnrCd = "" : EigTntCd = "" : JigyouCd = "" : Cd_Like = "" : Km_Like = "" : Nm_Like = ""
        End Sub
    End Structure

    ''' <summary>
    ''' Field names follow C_MAP_READ. A new column needs a field here, a reset in Initialize and an
    ''' entry in the right map constant.
    ''' </summary>
    Public Structure gtypToksk
        Dim CD, NM1, NM2, RM, KM, KEISYO_NM, POST_NO, ADR1 As String
        Dim ADR2, TELNO, FAXNO, MAIL, URL, GOTANTOU, BIKOU, BIKOU2 As String
        Dim BIKOU3, JIGYOU_CD, EIG_TNT_CD, TOKSK_BNR_CD, TOKSK_KBN1, TOKSK_KBN2, TOKSK_KBN3, TOKSK_KBN4 As String
        Dim TOKSK_KBN5, SEQSK_CD, KAISYU_CD1, KAISYU_CD_TUDO, CHUKET_KAISYU_CD, CHUKET_MD, HONKET_KAISYU_CD, HONKET_MD As String
        Dim KOZA_CD, YSN_T_DAY, YSN_R_DAY, SOUSAI_SIRSK_CD, NYUKIN_GRP_KBN, IRAININ_NM, JIDO_BANK_CD, JIDO_BANK_NM As String
        Dim JIDO_SITEN_CD, JIDO_SITEN_NM, JIDO_KOZA_NO, JIDO_MEIGI, YAYOI_HJO, BUGYO_TORISK, DAIJIN_HJO, SEIQ_SIM_YMD As String
        Dim SEIQ_KAKUTEI_YMD, KAISYU_NM1, KAISYU_NM_TUDO, CHUKET_KAISYU_NM, HONKET_KAISYU_NM, EIG_TNT_RM, KOZA_NM, SEQSK_RM As String
        Dim SOUSAI_SIRSK_RM, TOKSK_BNR_NM, TRK_YMD, MNT_YMD, INPMAN, JIGYOU_RM As String
        Dim TOKSK_SYUBETU, OYA_FL, SIME_TYPE, SIME_YMD1, TEGATA_SITE, TESUURYO_FL, GENKAKE_FL, TAX_PROC_FL As Integer
        Dim TAX_HSU_FL, KNG_HSU_FL, TAX_GENBA_BETU, TKA_SYURUI, TKA_SYURUI_KIHON, TKA_SYURUI_RENT, NHN_PRN_FL, NHNSEQ_PRN_FL As Integer
        Dim SEK_PRN_FL, KENSYU_PRN_FL, HIKITORI_PRN_FL, HOSYO_SEIQ_FL, HOSYO_NISSU, JIDO_HIKI_YOUHI, JIDO_HIKI_KOZA_FL, JIDO_KOZA_SYU As Integer
        Dim SEIQ_FL, CNTER As Integer
        Dim TKA_KAKE_RATE, TKA_KAKE_RATE_KIHON, TKA_KAKE_RATE_RENT, YSN_T_GAK, YSN_R_GAK As Decimal
        Dim SIYO_KBN As FKDef.genmSiyoKbn
        ''' <summary>
        ''' KousinSiji appears in neither map, so it is never read from or written to a column;
        ''' Initialize sets it to Skip.
        ''' </summary>
        Dim KousinSiji As MstDef.defKousin

        ''' <summary>
        ''' Every string becomes "" and every number 0, so the Trim calls in FncErrCheck and the
        ''' comparison in GetOneToksk never meet Nothing. SIYO_KBN starts at 0, not at an enum
        ''' member name.
        ''' </summary>
        Public Sub Initialize(Optional ByVal PI_UserMstDef As Boolean = False)
            CD = "" : NM1 = "" : NM2 = "" : RM = "" : KM = "" : KEISYO_NM = "" : POST_NO = "" : ADR1 = ""
            ADR2 = "" : TELNO = "" : FAXNO = "" : MAIL = "" : URL = "" : GOTANTOU = "" : BIKOU = "" : BIKOU2 = ""
            BIKOU3 = "" : JIGYOU_CD = "" : EIG_TNT_CD = "" : TOKSK_BNR_CD = "" : TOKSK_KBN1 = "" : TOKSK_KBN2 = "" : TOKSK_KBN3 = "" : TOKSK_KBN4 = ""
            TOKSK_KBN5 = "" : SEQSK_CD = "" : KAISYU_CD1 = "" : KAISYU_CD_TUDO = "" : CHUKET_KAISYU_CD = "" : CHUKET_MD = "" : HONKET_KAISYU_CD = "" : HONKET_MD = ""
            KOZA_CD = "" : YSN_T_DAY = "" : YSN_R_DAY = "" : SOUSAI_SIRSK_CD = "" : NYUKIN_GRP_KBN = "" : IRAININ_NM = "" : JIDO_BANK_CD = "" : JIDO_BANK_NM = ""
            JIDO_SITEN_CD = "" : JIDO_SITEN_NM = "" : JIDO_KOZA_NO = "" : JIDO_MEIGI = "" : YAYOI_HJO = "" : BUGYO_TORISK = "" : DAIJIN_HJO = "" : SEIQ_SIM_YMD = ""
            SEIQ_KAKUTEI_YMD = "" : KAISYU_NM1 = "" : KAISYU_NM_TUDO = "" : CHUKET_KAISYU_NM = "" : HONKET_KAISYU_NM = "" : EIG_TNT_RM = "" : KOZA_NM = "" : SEQSK_RM = ""
            SOUSAI_SIRSK_RM = "" : TOKSK_BNR_NM = "" : TRK_YMD = "" : MNT_YMD = "" : INPMAN = "" : JIGYOU_RM = ""
            TOKSK_SYUBETU = 0 : OYA_FL = 0 : SIME_TYPE = 0 : SIME_YMD1 = 0 : TEGATA_SITE = 0 : TESUURYO_FL = 0 : GENKAKE_FL = 0 : TAX_PROC_FL = 0
            TAX_HSU_FL = 0 : KNG_HSU_FL = 0 : TAX_GENBA_BETU = 0 : TKA_SYURUI = 0 : TKA_SYURUI_KIHON = 0 : TKA_SYURUI_RENT = 0 : NHN_PRN_FL = 0 : NHNSEQ_PRN_FL = 0
            SEK_PRN_FL = 0 : KENSYU_PRN_FL = 0 : HIKITORI_PRN_FL = 0 : HOSYO_SEIQ_FL = 0 : HOSYO_NISSU = 0 : JIDO_HIKI_YOUHI = 0 : JIDO_HIKI_KOZA_FL = 0 : JIDO_KOZA_SYU = 0
            SEIQ_FL = 0 : CNTER = 0 : TKA_KAKE_RATE = 0 : TKA_KAKE_RATE_KIHON = 0 : TKA_KAKE_RATE_RENT = 0 : YSN_T_GAK = 0 : YSN_R_GAK = 0 : SIYO_KBN = 0
            KousinSiji = MstDef.defKousin.Skip
        End Sub
    End Structure

    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then Throw New Exception("CLS_M32_Toksk初期化エラー  PI_Com01がNothingです")
        m_Com01 = PI_Com01
        ' m_Joken starts with no narrowing conditions; callers fill it before each GetToksk.
        m_Joken.Initialize()
    End Sub

    ''' <summary>m_Joken に合う得意先をコード順に読む。0:正常、15:データ無し、-255:異常</summary>
    Public Function GetToksk(ByRef PO_DataList As List(Of gtypToksk), ByRef PO_ErrMsg As String) As Integer
        With m_Joken
            ' Each optional condition has the form (@X = '' OR ...) or (@X = 0 OR ...), so an
            ' empty search field drops it, and @SIYO -1 removes the usage filter. @ST and @TP are
            ' bit sets. @ST 5 (1 + 4) keeps SIME_TYPE 0 and 2. @TP 3 (1 + 2) keeps TAX_PROC_FL 0
            ' and 1, and bit 8 adds TAX_PROC_FL 9. Like texts become %text%, so an empty one is %%
            ' and matches any non-null value. The address and name tests each pass when either of
            ' their two columns matches.
            Return MstRead(m_Com01, C_SQL & " AND (@SIYO = -1 OR M32.SIYO_KBN = @SIYO)" &
                           " AND (@ST = 0 OR ((@ST & 1) = 1 AND M32.SIME_TYPE = 0) OR ((@ST & 4) = 4 AND M32.SIME_TYPE = 2))" &
                           " AND (@TP = 0 OR ((@TP & 1) = 1 AND M32.TAX_PROC_FL = 0) OR ((@TP & 2) = 2 AND M32.TAX_PROC_FL = 1) OR ((@TP & 8) = 8 AND M32.TAX_PROC_FL = 9))" &
                           " AND (@SEQ = '' OR M32.SEQSK_CD = @SEQ) AND (@SIMEBI = '' OR M32.SIME_YMD1 = @SIMEBI) AND (M32.ADR1 LIKE @ADR OR M32.ADR2 LIKE @ADR)" &
                           " AND (@BNR = '' OR M32.TOKSK_BNR_CD = @BNR) AND (@TNT = '' OR M32.EIG_TNT_CD = @TNT) AND (@JIGYOU = '' OR M32.JIGYOU_CD = @JIGYOU)" &
                           " AND M32.TOKSK_CD LIKE @CDL AND M32.TOKSK_KM LIKE @KML AND (M32.TOKSK_NM1 LIKE @NML OR M32.TOKSK_NM2 LIKE @NML) ORDER BY M32.TOKSK_CD",
                           C_MAP_READ, PO_DataList, PO_ErrMsg, C_TBL_NM, "@SIYO", CInt(.SiyoKbn), "@ST", .SimeType, "@TP", .TaxProcKbn, "@SEQ", .SeqskCd, "@SIMEBI", .Simebi,
                           "@ADR", "%" & .Adr_Like & "%", "@BNR", .TokskBnrCd, "@TNT", .EigTntCd, "@JIGYOU", .JigyouCd, "@CDL", "%" & .Cd_Like & "%", "@KML", "%" & .Km_Like & "%", "@NML", "%" & .Nm_Like & "%")
        End With
    End Function

    ''' <summary>得意先1件をmyDataに、その請求先をOyaDataに読む。0:正常、15:データ無し、-255:異常</summary>
    Public Function GetOneToksk(ByVal PI_Cd As String, ByRef PO_ErrMsg As String, Optional ByVal PI_SiyoKbn As MstDef.defFindSiyoKbn = MstDef.defFindSiyoKbn.All) As Integer
        Dim lst As New List(Of gtypToksk)
        ' Both results are reset first, so after a failed read the caller sees empty records
        ' instead of the previous customer.
        myData.Initialize()
        OyaData.Initialize()
        ' The usage filter applies only to the requested customer, not to its billing customer
        ' read below.
        Dim rtn As Integer = MstRead(m_Com01, C_SQL & " AND M32.TOKSK_CD = @CD AND (@SIYO = -1 OR M32.SIYO_KBN = @SIYO)", C_MAP_READ, lst, PO_ErrMsg, C_TBL_NM, "@CD", PI_Cd, "@SIYO", CInt(PI_SiyoKbn))
        If rtn <> 0 Then Return rtn
        myData = lst(0)
        ' Structures are copied on assignment, so OyaData starts as an independent copy of the
        ' customer. That copy is already the answer when the customer is its own billing customer,
        ' as the next line checks.
        OyaData = myData
        If myData.SEQSK_CD = myData.CD Then Return 0
        ' The billing customer is read with no usage condition, so a parent that is marked unused
        ' is still found.
        rtn = MstRead(m_Com01, C_SQL & " AND M32.TOKSK_CD = @CD", C_MAP_READ, lst, PO_ErrMsg, C_TBL_NM, "@CD", myData.SEQSK_CD)
        If rtn = 0 Then OyaData = lst(0)
        ' A missing billing customer is not treated as an error: OyaData keeps the copy of myData
        ' and 0 is returned. Any other failure code from the second read is passed on.
        Return If(rtn = Com01Def.Com01Err.Inv, 0, rtn)
    End Function

    ''' <summary>得意先をロックし、PI_OldCnterが-1以外なら更新カウンタを比べる。0:正常、-100:他で更新、-150:削除済、-255:異常</summary>
    Public Function FncLockMyRec(ByVal PI_Cd As String, ByRef PO_ErrMsg As String, Optional ByVal PI_OldCnter As Integer = -1) As Integer
        ' Keyed by TOKSK_CD alone; the column/value pair follows the counter argument.
        Return MstLock(m_Com01, "M32_TOKSK", C_TBL_NM, PO_ErrMsg, PI_OldCnter, "TOKSK_CD", PI_Cd)
    End Function

    Public Function FncInsert(ByRef PI_Struct As gtypToksk, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' The True argument selects insert, and it is the only difference from FncUpdate. Only the
        ' C_MAP columns are described to MstWrite, so read-only fields such as SEIQ_FL and CNTER
        ' are not part of the mapping.
        Return MstWrite(m_Com01, "M32_TOKSK", C_MAP, 1, PI_Struct, True, PI_CanCommit, PO_ErrMsg, C_TBL_NM)
    End Function

    Public Function FncUpdate(ByRef PI_Struct As gtypToksk, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Return MstWrite(m_Com01, "M32_TOKSK", C_MAP, 1, PI_Struct, False, PI_CanCommit, PO_ErrMsg, C_TBL_NM)
    End Function

    Public Function FncDelete(ByVal PI_Cd As String, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' This only deletes. It does not run FncCheck_HenkZan or FncCheckOyaSiyo, so callers that
        ' need those checks call them before this.
        Return MstDelete(m_Com01, "M32_TOKSK", PI_CanCommit, PO_ErrMsg, C_TBL_NM, "TOKSK_CD", PI_Cd)
    End Function

    ''' <summary>A slip from PI_Ymd reaches back into the billed (SEIQ_SIM_YMD) or continued (KEIZOKU_YMD) period of the billing customer: flags that closing or continuation changed after it. 0:正常、-255:異常</summary>
    Public Function Update_M32_TOKSK_SimeKeizokuFl(ByVal PI_KaisyaCd As String, ByVal PI_Cd As String, ByVal PI_Ymd As String, ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        ' Each flag can only be raised to 1 here, never cleared. The CASE sets 1 when the stored
        ' date is non-empty and @YMD <= it; otherwise it keeps the old value. Dates are compared
        ' as strings, so they must share one fixed-width format for the order to be right. MNT_YMD
        ' is written in every case. The company comes from PI_KaisyaCd, not from the current
        ' company. On failure, Com01's error text is appended to the message.
        If m_Com01.RunSqlPrm("UPDATE M32_TOKSK SET SIME_GO_HENKO_FL = CASE WHEN SEIQ_SIM_YMD <> '' AND @YMD <= SEIQ_SIM_YMD THEN 1 ELSE SIME_GO_HENKO_FL END," &
                " KEIZOKU_GO_HENKO_FL = CASE WHEN KEIZOKU_YMD <> '' AND @YMD <= KEIZOKU_YMD THEN 1 ELSE KEIZOKU_GO_HENKO_FL END, MNT_YMD = @MNT WHERE KAISYA_CD = @K AND TOKSK_CD = @CD", 0,
                "@YMD", PI_Ymd, "@MNT", PI_MntYmd, "@K", PI_KaisyaCd, "@CD", PI_Cd) <> Com01Err.Ok Then PO_ErrMsg = "得意先の更新に失敗しました。" & vbCrLf & m_Com01.ErrorMessage : Return -255
        Return 0
    End Function

    ''' <summary>見積・受注・出荷で使われた得意先なら15(PO_ErrMsgに理由)。0:未使用、-255:異常</summary>
    Public Function FncCheck_HenkZan(ByVal PI_Cd As String, ByRef PO_ErrMsg As String) As Integer
        ' Tables are checked in this order, and the first one that holds the code decides the
        ' message. Each inline array pairs a table name with its label.
        For Each t As String() In {({"D01_MIT_HD", "見積データ"}), ({"D06_JYU_HD", "受注データ"}), ({"D08_SYUKKA", "出荷データ"})}
            Dim ds As New DataSet
            ' Ok is taken to mean the code is in use and stops the loop. A negative result is a
            ' read failure. Any other result, such as the no-data code, moves on to the next
            ' table.
            Select Case m_Com01.ExecuteAdapterPrm("SELECT TOKSK_CD FROM " & t(0) & " WHERE KAISYA_CD = @KAISYA_CD AND TOKSK_CD = @CD", ds, "@KAISYA_CD", FK01.gstrKaiCd, "@CD", PI_Cd)
                Case Com01Def.Com01Err.Ok
                    PO_ErrMsg = t(1) & "で使用されているため、変更できません(" & C_TBL_NM & "[" & PI_Cd & "])"
                    Return 15
                Case Is < Com01Def.Com01Err.Ok
                    PO_ErrMsg = t(1) & "の読み込みに失敗しました。"
                    Return -255
            End Select
        Next
        ' Reached only when none of the three tables returned Ok or a failure.
        PO_ErrMsg = ""
        Return 0
    End Function

    ''' <summary>他の得意先の請求先に指定されていれば-100(その得意先コードをPO_OthCdに)</summary>
    Public Function FncCheckOyaSiyo(ByVal PI_Cd As String, ByRef PO_OthCd As String, ByRef PO_ErrMsg As String) As Integer
        ' PI_Cd is passed both as this record's code and as the value looked for in SEQSK_CD. A
        ' customer billed to itself has SEQSK_CD equal to its own CD, as GetOneToksk checks.
        Return MstOther(m_Com01, "M32_TOKSK", "TOKSK_CD", "SEQSK_CD = @V", PI_Cd, PI_Cd, PO_OthCd, PO_ErrMsg, C_TBL_NM)
    End Function

    ''' <summary>登録前チェック。エラーの項目を返す(無ければ0件)</summary>
    Public Function FncErrCheck(ByRef PI_Struct As gtypToksk, ByRef PO_ErrMsg As String) As List(Of MstDef.gtypMstErrCheck)
        Dim lst As New List(Of MstDef.gtypMstErrCheck), e As New MstDef.gtypMstErrCheck
        PO_ErrMsg = ""
        ' Trim makes a code of only blanks count as missing. The checks do not stop at the first
        ' failure, so up to three entries can come back together.
        If PI_Struct.CD.Trim = "" Then e.SetValue("得意先コード", "得意先コードが入力されていません") : lst.Add(e)
        If PI_Struct.NM1.Trim = "" Then e.SetValue("得意先名1", "得意先名1が入力されていません") : lst.Add(e)
        If PI_Struct.RM.Trim = "" Then e.SetValue("得意先略称", "得意先略称が入力されていません") : lst.Add(e)
        Return lst
    End Function

    ''' <summary>大文字・小文字違いの同じ得意先コードがあれば-100</summary>
    Public Function CheckCd_Lower(ByVal PI_Cd As String, ByRef PO_ErrMsg As String) As Integer
        ' Both sides go through LOWER, so abc01 and ABC01 collide. The input is trimmed before
        ' use, and a literal "" is passed where the other checks return the clashing code.
        Return MstOther(m_Com01, "M32_TOKSK", "TOKSK_CD", "LOWER(TOKSK_CD) = LOWER(@V)", PI_Cd.Trim, PI_Cd.Trim, "", PO_ErrMsg, C_TBL_NM)
    End Function

    ''' <summary>弥生補助が他の得意先で使われていれば-100(その得意先コードをPO_OthCdに)</summary>
    Public Function FncCheckYayoiHjo(ByVal PI_Cd As String, ByVal PI_Val As String, ByRef PO_OthCd As String, ByRef PO_ErrMsg As String) As Integer
        ' The same pattern serves the three accounting link codes below: a condition on @V, the
        ' record's own code alongside it, and the clashing customer code returned in PO_OthCd.
        Return MstOther(m_Com01, "M32_TOKSK", "TOKSK_CD", "YAYOI_HJO = @V", PI_Cd, PI_Val, PO_OthCd, PO_ErrMsg, C_TBL_NM)
    End Function

    ''' <summary>奉行取引先が他の得意先で使われていれば-100(その得意先コードをPO_OthCdに)</summary>
    Public Function FncCheckBugyoTorisk(ByVal PI_Cd As String, ByVal PI_Val As String, ByRef PO_OthCd As String, ByRef PO_ErrMsg As String) As Integer
        Return MstOther(m_Com01, "M32_TOKSK", "TOKSK_CD", "BUGYO_TORISK = @V", PI_Cd, PI_Val, PO_OthCd, PO_ErrMsg, C_TBL_NM)
    End Function

    ''' <summary>大臣補助が他の得意先で使われていれば-100(その得意先コードをPO_OthCdに)</summary>
    Public Function FncCheckDaijinHjo(ByVal PI_Cd As String, ByVal PI_Val As String, ByRef PO_OthCd As String, ByRef PO_ErrMsg As String) As Integer
        Return MstOther(m_Com01, "M32_TOKSK", "TOKSK_CD", "DAIJIN_HJO = @V", PI_Cd, PI_Val, PO_OthCd, PO_ErrMsg, C_TBL_NM)
    End Function

End Class
