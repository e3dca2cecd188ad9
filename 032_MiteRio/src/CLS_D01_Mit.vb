Imports System.Text

''' <summary>
''' Reads, writes and logs header rows of D01_MIT_HD and their body rows in D02_MIT_BD, addressed by
''' KAISYA_CD and MDATA_NO, through the Com01 instance given to the constructor. Readers turn the
''' flat joined result back into a gtypMitHd with its Bd list. Writers build literal SQL statements
''' and act on each line's KousinSiji. SetBdList_DenpyoZei prepares the generated tax lines that the
''' insert and update paths then write.
''' </summary>
Public Class CLS_D01_Mit
    Private Const C_CLASS_NAME As String = "CLS_D01_Mit"

#Region "定数定義"
    ''' <summary>
    ''' Per-row write instruction that InsertOneDenpyo and UpdateOneDenpyo act on: Add inserts, Upd
    ''' updates, Del deletes and Skip leaves the row as it is. Insert_D01_MIT_HD and
    ''' Update_D01_MIT_HD also leave Del lines out of TOTAL_KIN and LINE_CNT. The same enum sits on
    ''' the header, on each line and on each line's KihonLine. SetBdList_DenpyoZei sets it on the
    ''' tax lines it generates.
    ''' </summary>
    Public Enum enmKouSiji
        Del = -1    '削除
        Skip = 0    '変更なし
        Add = 1     '追加
        Upd = 2     '変更
    End Enum

#End Region

#Region "構造体定義"
    ''' <summary>
    ''' Filter set that MakeSqlRead turns into WHERE conditions on D01. A zero number or an empty
    ''' string means that condition is not applied. Every range bound that is applied is inclusive
    ''' (&gt;= or &lt;=). A non-empty OrderBy replaces the whole default ORDER BY text.
    ''' </summary>
    Public Structure gtypSearch
        Public DataNo_Fr As Integer
        Public DataNo_To As Integer
        ''' <summary>
        ''' MakeSqlRead trims this value and left-pads it to 9 characters before comparing, so '123'
        ''' and '  123' select the same rows.
        ''' </summary>
        Public MitNo_Fr As String
        Public MitNo_To As String
        Public TokskCd As String
        Public GenbaCd As String
        Public TanCd As String
        ''' <summary>
        ''' Compared as a string against DEN_YMD, so it must use the same fixed-width format as the
        ''' stored column.
        ''' </summary>
        Public DenYmd_Fr As String
        Public DenYmd_To As String
        Public TokskTno As String
        Public Inpman As String
        ''' <summary>
        ''' Raw order text without the ORDER BY keyword; MakeSqlRead appends it verbatim.
        ''' </summary>
        Public OrderBy As String
        ''' <summary>
        ''' Returns every criterion to its 'not applied' value. With everything reset, MakeSqlRead
        ''' filters only on the company code, so a search made right after this call returns every
        ''' header of that company.
        ''' </summary>
        Public Sub Initialize()
            Me.DataNo_Fr = 0
            Me.DataNo_To = 0

            Me.MitNo_Fr = ""
            Me.MitNo_To = ""

            Me.TokskCd = ""
            Me.GenbaCd = ""

            Me.TanCd = ""

            Me.DenYmd_Fr = ""
            Me.DenYmd_To = ""

            Me.TokskTno = ""

            Me.Inpman = ""

            Me.OrderBy = ""
        End Sub
    End Structure

    ''' <summary>
    ''' One D01_MIT_HD header together with looked-up names (TOKSK_RM, TAN_RM, JIGYOU_RM,
    ''' INPMAN_RM), customer settings from M32_TOKSK and its body lines in Bd. Because it is a
    ''' Structure, assignment copies the fields, but Bd is a List, so copies share the same list
    ''' object. Initialize and Clone are the two ways this class gives a copy a list of its own.
    ''' </summary>
    Public Structure gtypMitHd
        Public KAISYA_CD As String
        Public MDATA_NO As Integer
        Public MIT_NO As String
        Public DEN_YMD As String
        Public MIT_STATE As genmMitState
        Public JYU_KAKUDO As String
        Public JYU_RELAY_FL As genmJyuRelayFl
        Public TORIHIKI_CD As String
        Public TORIHIKI_NM As String
        Public YUKOKIGEN_CD As String
        Public YUKOKIGEN_NM As String
        Public NOUNYUKIGEN_CD As String
        Public NOUNYUKIGEN_NM As String
        Public START_YMD As String
        Public HAIT_YMD As String
        Public HAIT_TIME As String
        Public TOKSK_CD As String
        Public TOKSK_NM1 As String
        Public TOKSK_NM2 As String
        Public GENBA_CD As String
        Public GENBA_NM1 As String
        Public GENBA_NM2 As String
        Public POST_NO As String
        Public ADR1 As String
        Public ADR2 As String
        Public TELNO As String
        Public GOTANTOU As String
        Public TOKSK_TNO As String
        Public TAX_PROC_FL As genmTaxProcFl
        Public TAN_CD As String
        Public BUKA_CD As String
        Public JIGYOU_CD As String
        Public KENMEI As String
        Public TEKI_CD As String
        Public TEKI_NM As String
        Public MEMO As String
        Public CHECK_FL As Integer
        Public DENHA_FL As Integer
        ''' <summary>
        ''' Not filled by SetToStructHd. The value written to the table is recomputed from Bd by
        ''' Insert_D01_MIT_HD and Update_D01_MIT_HD, so setting this field does not change what is
        ''' stored.
        ''' </summary>
        Public TOTAL_KIN As Decimal
        ''' <summary>
        ''' Likewise ignored on write; the stored LINE_CNT is counted from Bd by the insert and
        ''' update methods.
        ''' </summary>
        Public LINE_CNT As Integer
        Public TRK_YMD As String
        Public MNT_YMD As String
        Public CHG_YMD As String
        Public INPMAN As String
        ''' <summary>
        ''' Row version of the header. It is loaded from D01.CNTER and handed to Lock_D01_MIT_HD as
        ''' the expected value. Update_D01_MIT_HD raises it in place, and UpdateOneDenpyo restores
        ''' it if the update fails. The -1 set by Initialize makes Lock_D01_MIT_HD skip the
        ''' comparison.
        ''' </summary>
        Public CNTER As Integer
        ''' <summary>
        ''' Read through ISNULL(M32.CNTER, -1), so it is -1 when the header's TOKSK_CD has no
        ''' M32_TOKSK row for the company. No method in this class compares it.
        ''' </summary>
        Public M32_CNTER As Integer '更新時の排他チェック用
        Public M32_TAN_CD As String
        ''' <summary>
        ''' Both flags default to Down, in Initialize and in the ISNULL of MakeSqlRead alike, so a
        ''' header with no M32 match carries the same values as a blank one.
        ''' </summary>
        Public M32_KNG_HSU_FL As genmKngHsuFl
        Public M32_TAX_HSU_FL As genmTaxHsuFl

        ''' <summary>
        ''' Body lines, one entry per MMEI_SEQ. A line's KihonLine row rides inside that entry
        ''' rather than being a separate element. Copying the header struct copies only this list
        ''' reference.
        ''' </summary>
        Public Bd As List(Of gtypMitBd)
        Public KousinSiji As enmKouSiji
        Public TOKSK_RM As String
        Public TAN_RM As String
        Public JIGYOU_RM As String
        Public INPMAN_RM As String
        ''' <summary>
        ''' Number of D06_JYU_HD rows whose MDATA_NO points at this header, counted by the subquery
        ''' in MakeSqlRead; it is 0 when there are none.
        ''' </summary>
        Public RelayJyuCnt As Integer

        ''' <summary>
        ''' Largest MMEI_SEQ among the lines read by GetOneDenpyo or GetDenpyoLst. It is not a table
        ''' column, and it stays 0 after a header-only read.
        ''' </summary>
        Public Max_MMEI_SEQ As Integer
        ''' <summary>
        ''' Resets every field to its empty value. SetToStructHd calls this before each fill, so a
        ''' reused struct never keeps values from a previous header.
        ''' </summary>
        Public Sub Initialize()
            Me.KAISYA_CD = ""
            Me.MDATA_NO = 0
            Me.MIT_NO = ""
            Me.DEN_YMD = ""
            Me.MIT_STATE = genmMitState.Mitumori
            Me.JYU_KAKUDO = ""
            Me.JYU_RELAY_FL = genmJyuRelayFl.Nasi
            Me.TORIHIKI_CD = ""
            Me.TORIHIKI_NM = ""
            Me.YUKOKIGEN_CD = ""
            Me.YUKOKIGEN_NM = ""
            Me.NOUNYUKIGEN_CD = ""
            Me.NOUNYUKIGEN_NM = ""
            Me.START_YMD = ""
            Me.HAIT_YMD = ""
            Me.HAIT_TIME = ""
            Me.TOKSK_CD = ""
            Me.TOKSK_NM1 = ""
            Me.TOKSK_NM2 = ""
            Me.GENBA_CD = ""
            Me.GENBA_NM1 = ""
            Me.GENBA_NM2 = ""
            Me.POST_NO = ""
            Me.ADR1 = ""
            Me.ADR2 = ""
            Me.TELNO = ""
            Me.GOTANTOU = ""
            Me.TOKSK_TNO = ""
            Me.TAX_PROC_FL = genmTaxProcFl.SeiqSoto
            Me.TAN_CD = ""
            Me.BUKA_CD = ""
            Me.JIGYOU_CD = ""
            Me.KENMEI = ""
            Me.TEKI_CD = ""
            Me.TEKI_NM = ""
            Me.MEMO = ""
            Me.CHECK_FL = 0
            Me.DENHA_FL = 0
            Me.TOTAL_KIN = 0
            Me.LINE_CNT = 0
            Me.TRK_YMD = ""
            Me.MNT_YMD = ""
            Me.CHG_YMD = ""
            Me.INPMAN = ""
            ' -1 means the header was not read from the table. Lock_D01_MIT_HD treats -1 as 'do
            ' not compare', so a header that was never loaded passes the version check.
            Me.CNTER = -1
            Me.M32_CNTER = -1
            Me.M32_TAN_CD = ""
            Me.M32_KNG_HSU_FL = genmKngHsuFl.Down
            Me.M32_TAX_HSU_FL = genmTaxHsuFl.Down

            ' A new list is created rather than the old one cleared. An earlier copy of this
            ' struct, for example one already added to a result list, therefore keeps its lines.
            Me.Bd = New List(Of gtypMitBd)
            Me.Bd.Clear()

            Me.KousinSiji = enmKouSiji.Skip
            Me.TOKSK_RM = ""
            Me.TAN_RM = ""
            Me.JIGYOU_RM = ""
            Me.INPMAN_RM = ""
            Me.RelayJyuCnt = 0

            Me.Max_MMEI_SEQ = 0

        End Sub
        ''' <summary>
        ''' Deep copy of the header. MemberwiseClone copies the value fields, and then both the
        ''' clone and this instance get a fresh list of cloned lines. Afterwards neither struct
        ''' shares its Bd list with the other or with any earlier copy, so editing one copy's lines
        ''' no longer shows through another.
        ''' </summary>
        Public Function Clone() As gtypMitHd
            Dim wStruct As Object = Me.MemberwiseClone()
            Dim wClone As gtypMitHd
            ' If MemberwiseClone yields Nothing, a default struct is used instead; its Bd is
            ' replaced below in either case.
            If IsNothing(wStruct) Then
                Dim wStType As New CLS_D01_Mit.gtypMitHd()
                wClone = wStType
            Else
                wClone = DirectCast(wStruct, gtypMitHd)
            End If

            ' Two separate lists are filled with clones of the same lines, one for each side.
            Dim wListBd As New List(Of gtypMitBd)
            Dim wListBd2 As New List(Of gtypMitBd)

            For ii As Integer = 0 To Me.Bd.Count - 1
                wListBd.Add(Me.Bd(ii).Clone())
                wListBd2.Add(Me.Bd(ii).Clone())
            Next
            ' This instance also switches to a new list, which detaches it from any other struct
            ' that still holds the original list reference.
            Me.Bd = wListBd
            wClone.Bd = wListBd2
            Return wClone
        End Function

    End Structure
    ''' <summary>
    ''' One body line. It holds the columns of its normal D02_MIT_BD row (GYO_SYU_FL NormalLine),
    ''' the optional companion row in KihonLine, names from the master-table joins, and item data
    ''' from M52_HIN under the Hin_ prefix. Only the D02 columns are written back; the looked-up
    ''' fields are read-only in this class.
    ''' </summary>
    Public Structure gtypMitBd
        ''' <summary>
        ''' When True, the line is kept out of TOTAL_KIN's ordinary-line sum, out of LINE_CNT, out
        ''' of MMEI_SEQ numbering and out of the tax adjustment in SetBdList_DenpyoZei. It is never
        ''' read from the table, and SetToStructBd leaves it False.
        ''' </summary>
        Public DelChk As Boolean
        ''' <summary>
        ''' Line key within one MDATA_NO, shared by the normal row and its KihonLine row. 0 means
        ''' the line is not numbered yet; SetBdList_DenpyoZei gives such lines the next free number.
        ''' </summary>
        Public MMEI_SEQ As Integer
        ''' <summary>
        ''' Lines with LINE_NO at or above gunyTAX_LAST_LINE_NO are tax lines. The total, the line
        ''' count and SetBdList_DenpyoZei treat them differently from ordinary lines.
        ''' </summary>
        Public LINE_NO As Integer
        Public DENKU_CD As String
        ''' <summary>
        ''' Only lines with LOSS_FL Taisyogai add to TOTAL_KIN's ordinary-line sum; other values
        ''' still count toward LINE_CNT.
        ''' </summary>
        Public LOSS_FL As genmMitLossFl
        Public JYU_SUMI_FL As genmJyuSumiFl
        Public SOUKO_CD As String
        Public HIN_CD As String
        Public HIN_NM1 As String
        Public KIKAKU As String
        Public HIN_SYU_CD As String
        Public KAZEI_CD As String
        Public ZEIRIT As Integer
        Public SUR As Decimal
        Public TANI_NM As String
        Public TANKA As Decimal
        Public KIN As Decimal
        Public ZEIOFF As Decimal
        Public ZEI As Decimal
        Public IKKATUZEI As Decimal
        Public GENTANKA As Decimal
        Public GENKA As Decimal
        Public HAIT_KBN As String
        Public HENK_KBN As String
        Public HENK_YMD As String
        Public TUKISU As Decimal
        Public NISSU As Decimal
        Public HOSYO_NISSU As Integer
        Public BIKOU As String
        Public SIRSK_CD As String
        Public CHECK_MK As Integer
        Public TRK_YMD As String
        Public MNT_YMD As String
        Public CHG_YMD As String
        Public INPMAN As String
        ''' <summary>
        ''' Version of the normal row, read from the Bd_CNTER alias. Update_D02_MIT_BD_NrmLine
        ''' raises the stored value with CNTER + 1 in SQL and does not update this field.
        ''' </summary>
        Public CNTER As Integer
        ''' <summary>
        ''' Instruction for the normal row. The companion row has its own KousinSiji in KihonLine,
        ''' so UpdateOneDenpyo can add, update or delete the two rows independently.
        ''' </summary>
        Public KousinSiji As enmKouSiji
        ''' <summary>
        ''' Companion row of this line, filled only when a KihonLine row with the same MMEI_SEQ was
        ''' read; ExistLine tells whether it was.
        ''' </summary>
        Public KihonLine As gtypMitBd2

        '参照項目
        Public DENKU_RM As String
        Public SOUKO_RM As String
        Public HIN_SYU_RM As String
        Public HIN_SYU_BNR As genmHinSyuBnr
        Public KAZEI_RM As String
        Public SIRSK_RM As String
        Public SET_OYAKO_FL As Integer

        ''' <summary>
        ''' Item master values from the M52_HIN left join. When no item matches, the ISNULL defaults
        ''' in MakeSqlRead give the same values that Initialize sets.
        ''' </summary>
        Public Hin_HIN_NM As String
        Public Hin_JIGYOU_CD As String
        Public Hin_KAZEI_URICD As String
        Public Hin_KAZEI_SIRCD As String
        Public Hin_JISYA_TASYA_FL As genmJisyaTasyaFl
        Public Hin_HOSYO_NISSU As Integer
        Public Hin_IDLE_VALID_FL As genmIdleValidKbn
        Public Hin_HGEN_TNK_NUKI As Decimal
        Public Hin_HGEN_TNK_NUKI_RENT As Decimal
        Public Hin_HGEN_TNK_NUKI_HI As Decimal
        Public Hin_HGEN_TNK_NUKI_TUKI As Decimal
        Public Hin_HURI_TNK_NUKI_KIHON As Decimal
        Public Hin_HGEN_TNK_NUKI_KIHON As Decimal
        Public Hin_MESSON_TNK_NUKI As Decimal
        Public Hin_MESSON_GEN_TNK_NUKI As Decimal
        Public Hin_TANI_JUR As Decimal
        Public Hin_ZAIKO_YOUHI As genmZaikoYouhi
        Public Hin_GENKA_HOU As genmGenkaHou
        ''' <summary>
        ''' True only when the stored flag is exactly 1; see SetToStructBd.
        ''' </summary>
        Public Hin_TANPIN_FL As Boolean

        '原単価用
        Public GenTnk_Standard As Decimal       '標準原単価
        Public GenTnk_LastSir As Decimal        '最終仕入単価
        Public GenTnk_SoukoAvg As Decimal       '倉庫別在庫平均単価

        ''' <summary>
        ''' Produces a blank line with CNTER -1, KousinSiji Skip and an empty KihonLine whose
        ''' ExistLine is False.
        ''' </summary>
        Public Sub Initialize()
            Me.DelChk = False
            Me.MMEI_SEQ = 0
            Me.LINE_NO = 0
            Me.DENKU_CD = ""
            Me.LOSS_FL = genmMitLossFl.Taisyogai
            Me.JYU_SUMI_FL = genmJyuSumiFl.Taisyogai
            Me.SOUKO_CD = ""
            Me.HIN_CD = ""
            Me.HIN_NM1 = ""
            Me.KIKAKU = ""
            Me.HIN_SYU_CD = ""
            Me.KAZEI_CD = ""
            Me.ZEIRIT = 0
            Me.SUR = 0
            Me.TANI_NM = ""
            Me.TANKA = 0
            Me.KIN = 0
            Me.ZEIOFF = 0
            Me.ZEI = 0
            Me.IKKATUZEI = 0
            Me.GENTANKA = 0
            Me.GENKA = 0
            Me.HAIT_KBN = ""
            Me.HENK_KBN = ""
            Me.HENK_YMD = ""
            Me.TUKISU = 0
            Me.NISSU = 0
            Me.HOSYO_NISSU = 0
            Me.BIKOU = ""
            Me.SIRSK_CD = ""
            Me.CHECK_MK = 0
            Me.TRK_YMD = ""
            Me.MNT_YMD = ""
            Me.CHG_YMD = ""
            Me.INPMAN = ""
            Me.CNTER = -1
            Me.KousinSiji = enmKouSiji.Skip
            ' Calling Initialize on the KihonLine field changes that field in place, because a
            ' field reached through Me is a variable and not a copy.
            Me.KihonLine.Initialize()

            Me.DENKU_RM = ""
            Me.SOUKO_RM = ""
            Me.HIN_SYU_RM = ""
            Me.HIN_SYU_BNR = genmHinSyuBnr.Hanbai
            Me.KAZEI_RM = ""
            Me.SIRSK_RM = ""

            Me.Hin_HIN_NM = ""
            Me.Hin_JIGYOU_CD = ""
            Me.Hin_KAZEI_URICD = ""
            Me.Hin_KAZEI_SIRCD = ""
            Me.Hin_JISYA_TASYA_FL = genmJisyaTasyaFl.Jisya
            Me.Hin_HOSYO_NISSU = 0
            Me.Hin_IDLE_VALID_FL = genmIdleValidKbn.Valid
            Me.Hin_HGEN_TNK_NUKI = 0
            Me.Hin_HGEN_TNK_NUKI_RENT = 0
            Me.Hin_HGEN_TNK_NUKI_HI = 0
            Me.Hin_HGEN_TNK_NUKI_TUKI = 0
            Me.Hin_HURI_TNK_NUKI_KIHON = 0
            Me.Hin_HGEN_TNK_NUKI_KIHON = 0
            Me.Hin_MESSON_TNK_NUKI = 0
            Me.Hin_MESSON_GEN_TNK_NUKI = 0
            Me.Hin_TANI_JUR = 0
            Me.Hin_ZAIKO_YOUHI = genmZaikoYouhi.NotNeed
            Me.Hin_GENKA_HOU = genmGenkaHou.StandardCost
            Me.Hin_TANPIN_FL = False

            Me.GenTnk_Standard = 0      '標準原単価
            Me.GenTnk_LastSir = 0       '最終仕入単価
            Me.GenTnk_SoukoAvg = 0      '倉庫別在庫平均単価

        End Sub
        ''' <summary>
        ''' All fields of gtypMitBd are value types, strings or the gtypMitBd2 structure. The
        ''' memberwise copy is therefore already independent of the source; there is no list to
        ''' duplicate as in gtypMitHd.Clone.
        ''' </summary>
        Public Function Clone() As gtypMitBd
            Dim wStruct As Object = MemberwiseClone()
            If IsNothing(wStruct) Then
                Dim wStType As New CLS_D01_Mit.gtypMitBd
                Return wStType
            Else
                Return DirectCast(wStruct, gtypMitBd)
            End If
        End Function

    End Structure
    ''' <summary>
    ''' Second D02 row of a line (GYO_SYU_FL KihonLine), holding its own tax code, rate and amounts.
    ''' Insert_D02_MIT_BD_SubLine and Update_D02_MIT_BD_SubLine take SUR, TANI_NM, LINE_NO and the
    ''' remaining columns from the parent gtypMitBd, so only these fields can differ from the
    ''' parent.
    ''' </summary>
    Public Structure gtypMitBd2
        ''' <summary>
        ''' True only after SetToStructBd2 has filled the struct from a table row; Initialize, and
        ''' therefore SetToStructBd, resets it to False.
        ''' </summary>
        Public ExistLine As Boolean
        Public KAZEI_CD As String
        Public KAZEI_RM As String
        Public ZEIRIT As Integer
        Public TANKA As Decimal
        Public KIN As Decimal
        Public ZEIOFF As Decimal
        Public ZEI As Decimal
        Public IKKATUZEI As Decimal
        Public GENTANKA As Decimal
        Public GENKA As Decimal
        ''' <summary>
        ''' Version of the companion row itself, read from that row's Bd_CNTER.
        ''' </summary>
        Public CNTER As Integer
        Public KousinSiji As enmKouSiji
        Public Sub Initialize()
            Me.ExistLine = False
            Me.KAZEI_CD = ""
            Me.KAZEI_RM = ""
            Me.ZEIRIT = 0
            Me.TANKA = 0
            Me.KIN = 0
            Me.ZEIOFF = 0
            Me.ZEI = 0
            Me.IKKATUZEI = 0
            Me.GENTANKA = 0
            Me.GENKA = 0
            Me.CNTER = -1
            Me.KousinSiji = enmKouSiji.Skip
        End Sub

    End Structure

#End Region

    ''' <summary>
    ''' Database access object given to the constructor. Every read, write, lock, BeginTrans, Commit
    ''' and RollBack in this class goes through it, so the transaction opened by one method is the
    ''' one the next call runs in.
    ''' </summary>
    Dim m_Com01 As Com01

    ''' <summary>
    ''' Public search criteria read by MakeSqlRead. Callers set them before GetDenpyoLst.
    ''' GetOneDenpyo overwrites them, so after it returns they select only the DataNo it read.
    ''' </summary>
    Public m_Joken As gtypSearch

    '=========================================================================
    '処　理：コンストラクタ
    '引　数：PI_Com01  IN  ｺﾝﾄﾛｰﾙｸﾗｽｲﾝｽﾀﾝｽ
    '戻り値：
    '=========================================================================
    Public Sub New(ByRef PI_Com01 As Com01)
        'コントロールクラス
        If PI_Com01 Is Nothing Then
            ' A missing Com01 is rejected at construction, so the other methods call m_Com01
            ' without checking it.
            Throw New Exception("CLS_D01_Mit初期化エラー  PI_Com01がNothingです")
        Else
            m_Com01 = PI_Com01
        End If

        '検索パラメータ初期化
        Call Me.m_Joken.Initialize()
    End Sub

    ''' <summary>
    ''' 見積データを１件読込
    ''' </summary>
    ''' <param name="PI_DataNo">データNo</param>
    ''' <param name="PO_Struct">１伝票情報</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>      
    ''' <param name="PI_GetHdOnly">ヘッダのみ取得の場合True(省略可・省略時はFalse ※行情報も取得する)</param>
    ''' <returns>
    ''' 0     : 正常
    ''' 0以外 : エラー
    ''' </returns>
    ''' <remarks></remarks>
    Public Function GetOneDenpyo(ByVal PI_DataNo As Integer, _
                                 ByRef PO_Struct As gtypMitHd, _
                                 ByRef PO_ErrMsg As String, _
                                 Optional ByVal PI_GetHdOnly As Boolean = False) As Integer

        ' Reads one MDATA_NO. The joined result has one row per D02 row, and each row repeats the
        ' header columns. The first row fills the header; after that, rows are grouped by
        ' MMEI_SEQ. The first row of a group must be the normal row and starts a line, and a
        ' following KihonLine row fills that line's companion. The grouping relies on
        ' MakeSqlRead's default ORDER BY, which keeps each MMEI_SEQ's rows adjacent and sorts
        ' GYO_SYU_FL ascending within them.
        Const THIS_METHOD_NAME As String = "GetOneDenpyo"
        ' Start from the error code, so every Exit Function below returns failure unless the end
        ' of the Try is reached.
        GetOneDenpyo = PUBCONST.RTN_ERR
        Dim wResult As Com01Def.Com01Err
        Dim wSql As String
        Dim wDs As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            '読込SQL作成(検索条件にデータNoを設定)
            With Me.m_Joken
                ' Clearing the other criteria first stops leftovers from an earlier GetDenpyoLst
                ' search from narrowing this read. The criteria remain set to this DataNo
                ' afterwards.
                Call .Initialize()
                ' Both bounds are equal, so the WHERE becomes MDATA_NO >= n AND MDATA_NO <= n. If
                ' n were 0, MakeSqlRead would skip both bounds and the read would cover the whole
                ' company.
                .DataNo_Fr = PI_DataNo
                .DataNo_To = PI_DataNo
            End With
            ' With PI_GetHdOnly True the SQL has no D02 join, so it returns one row per header and
            ' no body columns.
            wSql = MakeSqlRead(PI_GetHdOnly)

            'アダプタ生成  データセット生成
            wDs = New DataSet

            '読込
            wResult = m_Com01.ExecuteAdapter(wSql, wDs, "")

            '例外エラーの場合
            If wResult <> Com01Def.Com01Err.Ok Then
                ' Inv is returned as 15 with an empty message, so callers can tell it apart from
                ' other failures. Lock_D01_MIT_HD reports the same Inv result as a record that is
                ' already deleted.
                If wResult = Com01Def.Com01Err.Inv Then
                    GetOneDenpyo = 15
                    Exit Function
                End If
                PO_ErrMsg = "見積データの読み込みに失敗しました。"
                Exit Function
            End If

            ' Every row repeats the header columns, so row 0 is enough for the header. If the
            ' table has no rows, Rows.Item(0) throws and the Catch returns the exception text.
            Dim wTable As DataTable = wDs.Tables(0)
            Dim wDr As DataRow = wTable.Rows.Item(0)

            ' SetToStructHd initializes PO_Struct first, which gives it a new empty Bd list. Any
            ' lines the caller had in the struct are dropped.
            Call SetToStructHd(wDr, PO_Struct)

            If PI_GetHdOnly = False Then
                ' Line being assembled. It is appended to Bd whenever MMEI_SEQ changes, and once
                ' more after the loop.
                Dim wBd As gtypMitBd = New gtypMitBd
                ' -255 marks that no line has been started yet. It assumes no stored MMEI_SEQ
                ' equals -255.
                Dim wMMeiSeq As Integer = -255

                For index As Integer = 0 To wTable.Rows.Count - 1
                    Dim wDr_bd As DataRow = wTable.Rows(index)

                    ' A new MMEI_SEQ closes the previous line: its SEQ updates Max_MMEI_SEQ and
                    ' the finished line is appended.
                    If CInt(wDr_bd.Item("MMEI_SEQ")) <> wMMeiSeq Then 'MMEI_SEQがブレイクした時
                        If wMMeiSeq <> -255 Then
                            If PO_Struct.Max_MMEI_SEQ < wBd.MMEI_SEQ Then
                                PO_Struct.Max_MMEI_SEQ = wBd.MMEI_SEQ
                            End If
                            ' Add stores a copy of the structure, so refilling wBd for the next
                            ' line does not change the entry just added.
                            Call PO_Struct.Bd.Add(wBd)
                        End If

                        wMMeiSeq = CInt(wDr_bd.Item("MMEI_SEQ"))

                        '0:通常行レコードではない(2行目)または存在エラーの時
                        If CInt(wDr_bd.Item("GYO_SYU_FL")) <> genmGyoSyuFl.NormalLine Then 'DBに0でない行種類フラグがあったらエラー
                            ' The first row of each MMEI_SEQ must be the normal row. If it is not,
                            ' the read stops with a message naming MDATA_NO and MMEI_SEQ, and
                            ' PO_Struct keeps only the lines gathered so far.
                            PO_ErrMsg = "システムエラーです。" & vbCrLf & vbCrLf & _
                                "行種類フラグが「0：通常行」のレコードがありません。" & vbCrLf & _
                                "（見積データボディ　見積データNo[" & CInt(wDr_bd.Item("MDATA_NO")) & "]" & _
                                "　見積明細SEQ[" & CInt(wDr_bd.Item("MMEI_SEQ")) & "]）"
                            Exit Function
                        Else
                            ' SetToStructBd also resets KihonLine, so a line without a companion
                            ' row ends with KihonLine.ExistLine False.
                            Call SetToStructBd(wDr_bd, wBd)
                        End If

                    Else    'MMEI_SEQがブレイクしていない時(1行のみの入力ではない時)
                        ' A further row with the same MMEI_SEQ may only be the KihonLine row. A
                        ' second KihonLine row for one SEQ would overwrite the first, and any
                        ' other flag aborts the read.
                        Select Case CType(wDr_bd.Item("GYO_SYU_FL"), genmGyoSyuFl)
                            Case genmGyoSyuFl.KihonLine
                                Call SetToStructBd2(wDr_bd, wBd.KihonLine)
                            Case Else
                                PO_ErrMsg = "システムエラーです。" & vbCrLf & vbCrLf & _
                                    "行種類フラグが不正なレコードが存在しています。" & vbCrLf & _
                                    "（見積データボディ　見積データNo[" & CInt(wDr_bd.Item("MDATA_NO")) & "]" & _
                                    "　見積明細SEQ[" & CInt(wDr_bd.Item("MMEI_SEQ")) & "]）"
                                Exit Function
                        End Select
                    End If
                Next

                ' The loop appends a line only when the SEQ changes, so the line built from the
                ' final rows has to be appended here.
                If wMMeiSeq <> -255 Then
                    '最後の行種類のデータまでの読み込み完了したら、データをセットする(これは最後に必ず必要）
                    If PO_Struct.Max_MMEI_SEQ < wBd.MMEI_SEQ Then
                        PO_Struct.Max_MMEI_SEQ = wBd.MMEI_SEQ
                    End If
                    Call PO_Struct.Bd.Add(wBd)
                End If

            End If

            'DataTableを開放
            wTable = Nothing

            '処理正常時終了
            GetOneDenpyo = PUBCONST.RTN_OK

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with its declaring
            ' type and name. The return value stays RTN_ERR.
            Dim wSF As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + wSF.GetMethod.ReflectedType.ToString + vbCrLf + wSF.GetMethod.Name
        Finally
            'DataSet解放
            Try
                ' The DataSet is disposed on every exit path, including the Exit Function
                ' branches, because Finally runs after them. Errors from Dispose are swallowed.
                If wDs IsNot Nothing Then
                    wDs.Dispose()
                    wDs = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

    End Function

    ''' <summary>
    ''' 見積データを読込(検索条件で検索しヘッダーの複数データをリストにして取得)
    ''' </summary>
    ''' <param name="PO_DataList">ヘッダーデータリスト</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <param name="PI_GetHdOnly">ヘッダのみ取得の場合True(省略可・省略時はFalse ※行情報も取得する)</param>
    ''' <returns>
    ''' 0     : 正常
    ''' 0以外 : エラー
    ''' </returns>
    ''' <remarks></remarks>
    Public Function GetDenpyoLst(ByRef PO_DataList As List(Of gtypMitHd), _
                                 ByRef PO_ErrMsg As String, _
                                 Optional ByVal PI_GetHdOnly As Boolean = False) As Integer

        ' Uses the same grouping as GetOneDenpyo, but over every header matched by m_Joken, so it
        ' also breaks on MDATA_NO. A new MDATA_NO closes both the current line and the current
        ' header; a new MMEI_SEQ alone closes only the line. MMEI_SEQ is unique only within one
        ' MDATA_NO, which is why both keys are compared. A custom OrderBy must keep each header's
        ' rows adjacent, or one header is emitted as several entries.
        Const THIS_METHOD_NAME As String = "GetDenpyoLst"
        GetDenpyoLst = PUBCONST.RTN_ERR
        Dim wResult As Com01Def.Com01Err
        Dim wSql As String
        Dim wDs As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            ' The caller must supply the list. A Nothing argument is rejected with a message
            ' rather than replaced.
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "見積データを設定するリストがNothingです"
                Exit Function
            End If

            'リストのクリア
            Call PO_DataList.Clear()

            '読込SQL作成
            wSql = MakeSqlRead(PI_GetHdOnly)

            'アダプタ生成  データセット生成
            wDs = New DataSet

            '読込
            wResult = m_Com01.ExecuteAdapter(wSql, wDs, "")

            '例外エラーの場合
            If wResult <> Com01Def.Com01Err.Ok Then
                If wResult = Com01Def.Com01Err.Inv Then
                    GetDenpyoLst = 15
                    Exit Function
                End If
                PO_ErrMsg = "見積データの読み込みに失敗しました。"
                Exit Function
            End If

            Dim wTable As DataTable = wDs.Tables(0)

            ' In a header-only read each row carries one header. wHd is seeded from row 0, so the
            ' first loop pass sees an equal MDATA_NO and adds nothing. Each change of MDATA_NO
            ' adds the previous header and refills wHd, and the last header is added after the
            ' loop. Example: rows 5, 8, 9 give three entries. An empty table makes Rows(0) throw
            ' into the Catch.
            If PI_GetHdOnly = True Then
                Dim wHd As New gtypMitHd

                Dim wDr As DataRow = wTable.Rows(0)
                Call SetToStructHd(wDr, wHd)

                For index As Integer = 0 To wTable.Rows.Count - 1
                    Dim wDr_bd As DataRow = wTable.Rows(index)
                    If CInt(wDr_bd.Item("MDATA_NO")) <> wHd.MDATA_NO Then
                        ' Add copies the struct. SetToStructHd then gives wHd a new Bd list
                        ' through Initialize, so the added entry keeps a list of its own.
                        PO_DataList.Add(wHd)
                        Call SetToStructHd(wDr_bd, wHd)
                    End If
                Next

                ' The last header is never followed by a change, so it is added here.
                PO_DataList.Add(wHd)

            Else
                ' Full read: wHd and wBd are the header and the line being assembled, and each is
                ' closed when its key changes.
                Dim wHd As gtypMitHd = New gtypMitHd

                Dim wBd As gtypMitBd = New gtypMitBd

                ' Both keys start at -255, so the first row counts as a change of both without
                ' flushing anything.
                Dim wMDataNo As Integer = -255
                Dim wMMeiSeq As Integer = -255

                For index As Integer = 0 To wTable.Rows.Count - 1
                    Dim wDr As DataRow = wTable.Rows(index)

                    If CInt(wDr.Item("MDATA_NO")) <> wMDataNo _
                            OrElse CInt(wDr.Item("MMEI_SEQ")) <> wMMeiSeq _
                        Then 'MDATA_NOまたはMMEI_SEQがブレイクした時

                        'MMEI_SEQがブレイクした時
                        If wMMeiSeq <> -255 Then

                            ' The current line is closed before any header change, so it lands in
                            ' the header it belongs to.
                            If wHd.Max_MMEI_SEQ < wBd.MMEI_SEQ Then
                                wHd.Max_MMEI_SEQ = wBd.MMEI_SEQ
                            End If

                            ' Add copies wBd into wHd's list; wBd is refilled afterwards by
                            ' SetToStructBd.
                            Call wHd.Bd.Add(wBd)        'リストに１行を追加
                        End If

                        'MDATA_NOがブレイクした時
                        If CInt(wDr.Item("MDATA_NO")) <> wMDataNo Then
                            ' On a new MDATA_NO the finished header goes into the result and wHd
                            ' is refilled. Initialize inside SetToStructHd gives the next header a
                            ' new Bd list, so the stored header keeps its lines.
                            If wMDataNo <> -255 Then
                                Call PO_DataList.Add(wHd)    'HDをリストに格納
                            End If

                            Call SetToStructHd(wDr, wHd)        'HD再セット

                            wMDataNo = CInt(wDr.Item("MDATA_NO"))
                        End If

                        wMMeiSeq = CInt(wDr.Item("MMEI_SEQ"))

                        '0:通常行レコードではない(2行目)または存在エラーの時
                        If CInt(wDr.Item("GYO_SYU_FL")) <> genmGyoSyuFl.NormalLine Then 'DBに0でない行種類フラグがあったらエラー
                            ' As in GetOneDenpyo, a group whose first row is not the normal row
                            ' stops the whole read. Headers already added to PO_DataList stay in
                            ' it.
                            PO_ErrMsg = "システムエラーです。" & vbCrLf & vbCrLf & _
                                "行種類フラグが「0：通常行」のレコードがありません。" & vbCrLf & _
                                "（見積データボディ　見積データNo[" & CInt(wDr.Item("MDATA_NO")) & "]" & _
                                "　見積明細SEQ[" & CInt(wDr.Item("MMEI_SEQ")) & "]）"
                            Exit Function
                        Else
                            Call SetToStructBd(wDr, wBd)    '１行目をSQLから取得して構造体に格納

                        End If

                    Else    'MDATA_NO、MMEI_SEQがブレイクしていない時(1行のみの入力ではない時)
                        ' Only a KihonLine row may follow the normal row of the same MDATA_NO and
                        ' MMEI_SEQ.
                        Select Case CType(wDr.Item("GYO_SYU_FL"), genmGyoSyuFl)
                            Case genmGyoSyuFl.KihonLine
                                Call SetToStructBd2(wDr, wBd.KihonLine)

                            Case Else
                                PO_ErrMsg = "システムエラーです。" & vbCrLf & vbCrLf & _
                                    "行種類フラグが不正なレコードが存在しています。" & vbCrLf & _
                                    "（見積データボディ　見積データNo[" & CInt(wDr.Item("MDATA_NO")) & "]" & _
                                    "　見積明細SEQ[" & CInt(wDr.Item("MMEI_SEQ")) & "]）"
                                Exit Function

                        End Select

                    End If
                Next

                ' The last line must be added to wHd before wHd is added to the list below. Add
                ' copies the struct, so a Max_MMEI_SEQ change made after that copy would not reach
                ' the stored entry.
                If wMMeiSeq <> -255 Then

                    '最大明細SEQ数に計算結果とDBから読み込んだ値のＭＡＸをセット
                    If wHd.Max_MMEI_SEQ < wBd.MMEI_SEQ Then
                        wHd.Max_MMEI_SEQ = wBd.MMEI_SEQ
                    End If

                    wHd.Bd.Add(wBd)     '最後の行データをHDに格納
                End If

                ' The sentinel check leaves the list empty when the loop saw no rows.
                If wMDataNo <> -255 Then
                    PO_DataList.Add(wHd)    '最後の行データをリストに格納
                End If

            End If


            'DataTableを解放
            wTable = Nothing

            '処理正常時終了
            GetDenpyoLst = PUBCONST.RTN_OK

        Catch ex As Exception
            Dim wSF As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + wSF.GetMethod.ReflectedType.ToString + vbCrLf + wSF.GetMethod.Name
        Finally
            'DataSet解放
            Try
                If wDs IsNot Nothing Then
                    wDs.Dispose()
                    wDs = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

    End Function

    ''' <summary>
    ''' SQL文を生成する
    ''' </summary>
    ''' <param name="PI_GetHdOnly">ヘッダのみ読み込みの場合True</param>
    ''' <returns>SQL文</returns>
    ''' <remarks></remarks>
    Private Function MakeSqlRead(Optional ByVal PI_GetHdOnly As Boolean = False) As String
        ' Builds the read statement from m_Joken. The WHERE text is built first and kept in
        ' wSqlWhere, and the builder is then reused for the SELECT. Header columns are always
        ' selected. Body columns, the D02 inner join and the line-level master joins are added
        ' only when lines are wanted. Master lookups are left joins wrapped in ISNULL, so a
        ' missing master row yields default values instead of dropping the row.
        Const THIS_METHOD_NAME As String = "MakeSqlRead"
        Dim wSb As New StringBuilder
        Dim wSqlWhere As String

        wSb.Length = 0
        With Me.m_Joken
            ' Each optional condition ends in AND, and the company condition appended last closes
            ' the chain, so any subset of criteria, including none, gives valid SQL. Example: with
            ' only DataNo_Fr = 10 the text is D01.MDATA_NO >= 10 AND D01.KAISYA_CD = the company
            ' code.
            If .DataNo_Fr <> 0 Then Call wSb.AppendLine(" D01.MDATA_NO >= " & .DataNo_Fr & " AND ")

            If .DataNo_To <> 0 Then Call wSb.AppendLine(" D01.MDATA_NO <= " & .DataNo_To & " AND ")

            ' MIT_NO is compared after trimming and left-padding to 9 characters, the form in
            ' which the insert and update methods store it. The padding makes string comparison
            ' follow number order for digit-only values: '99' becomes seven spaces plus 99, which
            ' sorts before six spaces plus 100.
            If .MitNo_Fr <> "" Then Call wSb.AppendLine(" D01.MIT_NO >= '" & Replace(.MitNo_Fr.Trim.PadLeft(9), "'", "''") & "' AND ")

            If .MitNo_To <> "" Then Call wSb.AppendLine(" D01.MIT_NO <= '" & Replace(.MitNo_To.Trim.PadLeft(9), "'", "''") & "' AND ")

            ' Exact-match filters. Single quotes are doubled so that a value containing ' stays
            ' inside its string literal.
            If .TokskCd <> "" Then Call wSb.AppendLine(" D01.TOKSK_CD = '" & Replace(.TokskCd, "'", "''") & "' AND ")

            If .GenbaCd <> "" Then Call wSb.AppendLine(" D01.GENBA_CD = '" & Replace(.GenbaCd, "'", "''") & "' AND ")

            If .TanCd <> "" Then Call wSb.AppendLine(" D01.TAN_CD = '" & Replace(.TanCd, "'", "''") & "' AND ")

            ' Dates are compared as strings, so these bounds work only when they share the stored
            ' DEN_YMD's fixed-width format.
            If .DenYmd_Fr <> "" Then Call wSb.AppendLine(" D01.DEN_YMD >= '" & Replace(.DenYmd_Fr, "'", "''") & "' AND ")

            If .DenYmd_To <> "" Then Call wSb.AppendLine(" D01.DEN_YMD <= '" & Replace(.DenYmd_To, "'", "''") & "' AND ")

            If .TokskTno <> "" Then Call wSb.AppendLine(" D01.TOKSK_TNO = '" & Replace(.TokskTno, "'", "''") & "' AND ")

            If .Inpman <> "" Then Call wSb.AppendLine(" D01.INPMAN = '" & Replace(.Inpman, "'", "''") & "' AND ")

            ' This condition is always appended and always last, so every read is limited to the
            ' company in FK01.gstrKaiCd.
            Call wSb.AppendLine(" D01.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        End With

        wSqlWhere = wSb.ToString()

        ' The builder is emptied and reused for the full statement; the WHERE text is inserted
        ' further down.
        wSb.Length = 0

        'NO:M033507
        '2014.02.18 Upd Start
        Call wSb.AppendLine("SELECT ")
        ' Header columns, read back by SetToStructHd under the same names.
        Call wSb.AppendLine(" D01.KAISYA_CD, ")
        Call wSb.AppendLine(" D01.MDATA_NO, ")
        Call wSb.AppendLine(" D01.MIT_NO, ")
        Call wSb.AppendLine(" D01.DEN_YMD, ")
        Call wSb.AppendLine(" D01.MIT_STATE, ")
        Call wSb.AppendLine(" D01.JYU_KAKUDO, ")
        Call wSb.AppendLine(" D01.JYU_RELAY_FL, ")
        Call wSb.AppendLine(" D01.TORIHIKI_CD, ")
        Call wSb.AppendLine(" D01.TORIHIKI_NM, ")
        Call wSb.AppendLine(" D01.YUKOKIGEN_CD, ")
        Call wSb.AppendLine(" D01.YUKOKIGEN_NM, ")
        Call wSb.AppendLine(" D01.NOUNYUKIGEN_CD, ")
        Call wSb.AppendLine(" D01.NOUNYUKIGEN_NM, ")
        Call wSb.AppendLine(" D01.START_YMD, ")
        Call wSb.AppendLine(" D01.HAIT_YMD, ")
        Call wSb.AppendLine(" D01.HAIT_TIME, ")
        Call wSb.AppendLine(" D01.TOKSK_CD, ")
        Call wSb.AppendLine(" D01.TOKSK_NM1, ")
        Call wSb.AppendLine(" D01.TOKSK_NM2, ")
        Call wSb.AppendLine(" D01.GENBA_CD, ")
        Call wSb.AppendLine(" D01.GENBA_NM1, ")
        Call wSb.AppendLine(" D01.GENBA_NM2, ")
        Call wSb.AppendLine(" D01.POST_NO, ")
        Call wSb.AppendLine(" D01.ADR1, ")
        Call wSb.AppendLine(" D01.ADR2, ")
        Call wSb.AppendLine(" D01.TELNO, ")
        Call wSb.AppendLine(" D01.GOTANTOU, ")
        Call wSb.AppendLine(" D01.TOKSK_TNO, ")
        Call wSb.AppendLine(" D01.TAX_PROC_FL, ")
        Call wSb.AppendLine(" D01.TAN_CD, ")
        Call wSb.AppendLine(" D01.BUKA_CD, ")
        Call wSb.AppendLine(" D01.JIGYOU_CD, ")
        Call wSb.AppendLine(" D01.KENMEI, ")
        Call wSb.AppendLine(" D01.TEKI_CD, ")
        Call wSb.AppendLine(" D01.TEKI_NM, ")
        Call wSb.AppendLine(" D01.MEMO, ")
        Call wSb.AppendLine(" D01.CHECK_FL, ")
        Call wSb.AppendLine(" D01.DENHA_FL, ")
        Call wSb.AppendLine(" D01.TRK_YMD, ")
        Call wSb.AppendLine(" D01.MNT_YMD, ")
        Call wSb.AppendLine(" D01.CHG_YMD, ")
        Call wSb.AppendLine(" D01.INPMAN, ")
        Call wSb.AppendLine(" D01.CNTER, ")


        '明細情報を取得
        If PI_GetHdOnly = False Then
            Call wSb.AppendLine(" D02.MMEI_SEQ, ")
            Call wSb.AppendLine(" D02.LINE_NO, ")
            Call wSb.AppendLine(" D02.GYO_SYU_FL, ")
            Call wSb.AppendLine(" D02.DENKU_CD, ")
            Call wSb.AppendLine(" D02.LOSS_FL, ")
            Call wSb.AppendLine(" D02.JYU_SUMI_FL, ")
            Call wSb.AppendLine(" D02.SOUKO_CD, ")
            Call wSb.AppendLine(" D02.HIN_CD, ")
            Call wSb.AppendLine(" D02.HIN_NM1, ")
            Call wSb.AppendLine(" D02.KIKAKU, ")
            Call wSb.AppendLine(" D02.HIN_SYU_CD, ")
            Call wSb.AppendLine(" D02.KAZEI_CD, ")
            Call wSb.AppendLine(" D02.ZEIRIT, ")
            Call wSb.AppendLine(" D02.SUR, ")
            Call wSb.AppendLine(" D02.TANI_NM, ")
            Call wSb.AppendLine(" D02.TANKA, ")
            Call wSb.AppendLine(" D02.KIN, ")
            Call wSb.AppendLine(" D02.ZEIOFF, ")
            Call wSb.AppendLine(" D02.ZEI, ")
            Call wSb.AppendLine(" D02.IKKATUZEI, ")
            Call wSb.AppendLine(" D02.GENTANKA, ")
            Call wSb.AppendLine(" D02.GENKA, ")
            Call wSb.AppendLine(" D02.HAIT_KBN, ")
            Call wSb.AppendLine(" D02.HENK_KBN, ")
            Call wSb.AppendLine(" D02.HENK_YMD, ")
            Call wSb.AppendLine(" D02.TUKISU, ")
            Call wSb.AppendLine(" D02.NISSU, ")
            Call wSb.AppendLine(" D02.HOSYO_NISSU, ")
            Call wSb.AppendLine(" D02.BIKOU, ")
            Call wSb.AppendLine(" D02.SIRSK_CD, ")
            Call wSb.AppendLine(" D02.CHECK_MK, ")

            ' Without these aliases the row would hold two TRK_YMD, INPMAN and CNTER columns, and
            ' reading them by name would be ambiguous.
            Call wSb.AppendLine(" D02.TRK_YMD AS Bd_TRK_YMD, ")
            Call wSb.AppendLine(" D02.MNT_YMD AS Bd_MNT_YMD, ")
            Call wSb.AppendLine(" D02.CHG_YMD AS Bd_CHG_YMD, ")
            Call wSb.AppendLine(" D02.INPMAN AS Bd_INPMAN, ")
            Call wSb.AppendLine(" D02.CNTER AS Bd_CNTER, ")

            '新規項目追加 2011/09/07
            Call wSb.AppendLine(" ISNULL(C06.DENKU_RM, '') AS DENKU_RM, ")
            ' Each left-joined name is wrapped in ISNULL, so an unmatched code yields '' instead
            ' of NULL.
            Call wSb.AppendLine(" ISNULL(M50.SOUKO_RM, '') AS SOUKO_RM, ")
            Call wSb.AppendLine(" ISNULL(M62.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
            ' The enum default is concatenated as its numeric value, matching the default
            ' Initialize sets for HIN_SYU_BNR.
            Call wSb.AppendLine(" ISNULL(M62.HIN_SYU_BNR, " & genmHinSyuBnr.Hanbai & ") AS HIN_SYU_BNR, ")
            Call wSb.AppendLine(" ISNULL(M01.KAZEI_RM, '') AS KAZEI_RM, ")
            Call wSb.AppendLine(" ISNULL(M42.SIRSK_RM, '') AS SIRSK_RM, ")

            '追加 2011/09/08
            Call wSb.AppendLine(" ISNULL(M52.HIN_NM, '') AS Hin_HIN_NM, ")
            ' Item master fields are prefixed Hin_ to keep them apart from D02 columns with the
            ' same names, such as HOSYO_NISSU. Their defaults mirror gtypMitBd.Initialize.
            Call wSb.AppendLine(" ISNULL(M52.JIGYOU_CD, '') AS Hin_JIGYOU_CD, ")
            Call wSb.AppendLine(" ISNULL(M52.KAZEI_URICD, '') AS Hin_KAZEI_URICD, ")
            Call wSb.AppendLine(" ISNULL(M52.KAZEI_SIRCD, '') AS Hin_KAZEI_SIRCD, ")
            Call wSb.AppendLine(" ISNULL(M52.JISYA_TASYA_FL, " & genmJisyaTasyaFl.Jisya & ") AS Hin_JISYA_TASYA_FL, ")
            Call wSb.AppendLine(" ISNULL(M52.HOSYO_NISSU, 0) AS Hin_HOSYO_NISSU, ")
            Call wSb.AppendLine(" ISNULL(M52.IDLE_VALID_FL, " & genmIdleValidKbn.Valid & ") AS Hin_IDLE_VALID_FL, ")
            Call wSb.AppendLine(" ISNULL(M52.HGEN_TNK_NUKI, 0) AS Hin_HGEN_TNK_NUKI, ")
            Call wSb.AppendLine(" ISNULL(M52.HGEN_TNK_NUKI_RENT, 0) AS Hin_HGEN_TNK_NUKI_RENT, ")
            Call wSb.AppendLine(" ISNULL(M52.HGEN_TNK_NUKI_HI, 0) AS Hin_HGEN_TNK_NUKI_HI, ")
            Call wSb.AppendLine(" ISNULL(M52.HGEN_TNK_NUKI_TUKI, 0) AS Hin_HGEN_TNK_NUKI_TUKI, ")
            Call wSb.AppendLine(" ISNULL(M52.HURI_TNK_NUKI_KIHON, 0) AS Hin_HURI_TNK_NUKI_KIHON, ")
            Call wSb.AppendLine(" ISNULL(M52.HGEN_TNK_NUKI_KIHON, 0) AS Hin_HGEN_TNK_NUKI_KIHON, ")
            Call wSb.AppendLine(" ISNULL(M52.MESSON_TNK_NUKI, 0) AS Hin_MESSON_TNK_NUKI, ")
            Call wSb.AppendLine(" ISNULL(M52.MESSON_GEN_TNK_NUKI, 0) AS Hin_MESSON_GEN_TNK_NUKI, ")
            Call wSb.AppendLine(" ISNULL(M52.TANI_JUR, 0) AS Hin_TANI_JUR, ")
            Call wSb.AppendLine(" ISNULL(M52.ZAIKO_YOUHI, " & genmZaikoYouhi.NotNeed & ") AS Hin_ZAIKO_YOUHI, ")
            Call wSb.AppendLine(" ISNULL(M52.GENKA_HOU, " & genmGenkaHou.StandardCost & ") AS Hin_GENKA_HOU, ")
            ' TANPIN_FL defaults to 0, which SetToStructBd maps to False.
            Call wSb.AppendLine(" ISNULL(M52.TANPIN_FL, 0) AS Hin_TANPIN_FL, ")

        End If

        '得意先情報
        Call wSb.AppendLine(" ISNULL(M32.TOKSK_RM, '') AS M32_TOKSK_RM, ")
        ' Customer settings from M32_TOKSK are aliased with M32_ and read by SetToStructHd.
        ' M32.EIG_TNT_CD arrives as M32_TAN_CD.
        Call wSb.AppendLine(" ISNULL(M32.EIG_TNT_CD, '') AS M32_TAN_CD, ")
        Call wSb.AppendLine(" ISNULL(M32.KNG_HSU_FL, " & genmKngHsuFl.Down & ") AS M32_KNG_HSU_FL, ")
        Call wSb.AppendLine(" ISNULL(M32.TAX_HSU_FL, " & genmTaxHsuFl.Down & ") AS M32_TAX_HSU_FL, ")
        ' -1 when no M32 row matches, the same value Initialize gives M32_CNTER.
        Call wSb.AppendLine(" ISNULL(M32.CNTER, -1) AS M32_CNTER, ")

        '受注データより関連数を取得するため、サブクエリで受注ヘッダから集計し結合
        Call wSb.AppendLine(" ISNULL(D06_G.RelayJyuCnt, 0) AS RelayJyuCnt, ")

        '担当者名
        Call wSb.AppendLine(" ISNULL(M29.TAN_RM, '') AS TAN_RM, ")

        '事業所名称
        Call wSb.AppendLine(" ISNULL(M20.JIGYOU_RM, '') AS JIGYOU_RM, ")

        '入力担当者名称
        Call wSb.AppendLine(" ISNULL(M29_INP.TAN_RM, '') AS INPMAN_RM ")

        ' The last select item above has no trailing comma. Any column added to the list must go
        ' before it, or be given a comma.
        Call wSb.AppendLine("FROM ")
        Call wSb.AppendLine(" D01_MIT_HD AS D01 ")

        ' Inner join for full reads: a header with no D02 rows is not returned at all, whereas a
        ' header-only read does return it.
        If PI_GetHdOnly = False Then
            Call wSb.AppendLine(" INNER JOIN D02_MIT_BD AS D02 ON ")
            Call wSb.AppendLine("  (D01.KAISYA_CD = D02.KAISYA_CD AND ")
            Call wSb.AppendLine("   D01.MDATA_NO = D02.MDATA_NO) ")
            Call wSb.AppendLine(" LEFT JOIN C06_DENKU AS C06 ON ")
            Call wSb.AppendLine("  (D02.KAISYA_CD = C06.KAISYA_CD AND ")
            Call wSb.AppendLine("   D02.DENKU_CD = C06.DENKU_CD) ")
            Call wSb.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON ")
            Call wSb.AppendLine("  (D02.KAISYA_CD = M50.KAISYA_CD AND ")
            Call wSb.AppendLine("   D02.SOUKO_CD = M50.SOUKO_CD) ")
            Call wSb.AppendLine(" LEFT JOIN M62_HIN_SYU AS M62 ON ")
            Call wSb.AppendLine("  (D02.KAISYA_CD = M62.KAISYA_CD AND ")
            Call wSb.AppendLine("   D02.HIN_SYU_CD = M62.HIN_SYU_CD) ")
            Call wSb.AppendLine(" LEFT JOIN M01_KAZEI_HD AS M01 ON ")
            ' M01_KAZEI_HD is joined on the tax code alone, without a company condition.
            Call wSb.AppendLine("  (D02.KAZEI_CD = M01.KAZEI) ")
            Call wSb.AppendLine(" LEFT JOIN M42_SIRSK AS M42 ON ")
            Call wSb.AppendLine("  (D02.KAISYA_CD = M42.KAISYA_CD AND ")
            Call wSb.AppendLine("   D02.SIRSK_CD = M42.SIRSK_CD) ")

            '追加 2011/09/08
            Call wSb.AppendLine(" LEFT JOIN M52_HIN AS M52 ON ")
            ' The item master is matched on HIN_CD plus the session's company code rather than on
            ' D02.KAISYA_CD.
            Call wSb.AppendLine("   M52.HIN_CD = D02.HIN_CD AND ")
            Call wSb.AppendLine("   M52.KAISYA_CD = '" & FK01.gstrKaiCd & "'")

        End If

        ' The customer, staff and office lookups hang off D01, so they apply to both read modes.
        Call wSb.AppendLine(" LEFT JOIN M32_TOKSK AS M32 ON ")
        Call wSb.AppendLine("   M32.TOKSK_CD = D01.TOKSK_CD AND ")
        Call wSb.AppendLine("   M32.KAISYA_CD = '" & FK01.gstrKaiCd & "'")

        '受注ヘッダからカウント行を取得
        Call wSb.AppendLine(" LEFT JOIN ")
        ' Derived table that counts D06_JYU_HD rows per company and MDATA_NO. It is left-joined,
        ' so a header with no such rows gets NULL, which the select turns into a RelayJyuCnt of 0.
        Call wSb.AppendLine("  (")
        Call wSb.AppendLine()
        ' A -- comment runs to the end of its line, and AppendLine ends that line, so the SELECT
        ' that follows is not commented out. Joining these pieces without line breaks would break
        ' the query.
        Call wSb.AppendLine("--- 受注ヘッダ_集計 ")
        Call wSb.AppendLine("SELECT ")
        Call wSb.AppendLine(" D06.KAISYA_CD, D06.MDATA_NO, ")
        Call wSb.AppendLine(" COUNT(D06.JDATA_NO) AS RelayJyuCnt ")
        Call wSb.AppendLine("FROM ")
        Call wSb.AppendLine(" D06_JYU_HD AS D06 ")
        Call wSb.AppendLine("WHERE ")
        ' Rows with MDATA_NO 0 are left out of the count.
        Call wSb.AppendLine(" D06.MDATA_NO <> 0 AND ")
        Call wSb.AppendLine(" D06.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        Call wSb.AppendLine("GROUP BY ")
        Call wSb.AppendLine(" D06.KAISYA_CD, D06.MDATA_NO ")
        Call wSb.AppendLine()
        Call wSb.AppendLine("  ) AS D06_G ON ")
        Call wSb.AppendLine("  (D01.KAISYA_CD = D06_G.KAISYA_CD AND ")
        Call wSb.AppendLine("   D01.MDATA_NO = D06_G.MDATA_NO) ")

        '担当者名称
        Call wSb.AppendLine(" LEFT JOIN M29_TANTO AS M29 ON ")
        ' M29_TANTO is joined twice under different aliases: M29 for the header's TAN_CD and
        ' M29_INP, below, for INPMAN. These give TAN_RM and INPMAN_RM.
        Call wSb.AppendLine("   M29.TAN_CD = D01.TAN_CD AND ")
        Call wSb.AppendLine("   M29.KAISYA_CD = '" & FK01.gstrKaiCd & "'")

        '事業所名称
        Call wSb.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS M20 ON ")
        Call wSb.AppendLine("   M20.JIGYOU_CD = D01.JIGYOU_CD AND ")
        Call wSb.AppendLine("   M20.KAISYA_CD = '" & FK01.gstrKaiCd & "'")

        '入力者名称
        Call wSb.AppendLine(" LEFT JOIN M29_TANTO AS M29_INP ON ")
        Call wSb.AppendLine("   M29_INP.TAN_CD = D01.INPMAN AND ")
        Call wSb.AppendLine("   M29_INP.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        ' The WHERE text built at the start goes here. It always ends with the company condition,
        ' so it is never empty.
        Call wSb.AppendLine("WHERE ")

        Call wSb.AppendLine(wSqlWhere)

        Call wSb.AppendLine("ORDER BY ")
        With Me.m_Joken
            ' Without a custom order, rows are sorted by MDATA_NO, and for full reads also by
            ' LINE_NO, MMEI_SEQ and GYO_SYU_FL within it. This keeps each header's rows, and each
            ' line's rows, adjacent, as the grouping loops require.
            If .OrderBy = "" Then
                Call wSb.AppendLine(" D01.MDATA_NO ASC ")
                ' Header-only SQL has no D02 alias, so the body sort keys must not be added there.
                If PI_GetHdOnly = False Then
                    'ヘッダのみ読み込みの時以外はデフォルトのORDER BYを設定
                    Call wSb.AppendLine(" , D02.LINE_NO ASC, D02.MMEI_SEQ ASC, D02.GYO_SYU_FL ASC ")
                End If
            Else
                ' A custom OrderBy is used verbatim and replaces the whole default, including the
                ' body ordering. It must still keep rows grouped as described above for the
                ' readers to work.
                Call wSb.AppendLine(" " & .OrderBy & " ")
            End If
        End With

        Return wSb.ToString()

    End Function

    ''' <summary>
    ''' DBから取得したDataRowの値をヘッダ構造体へセット
    ''' </summary>
    ''' <param name="PI_dr">取得データ1行</param>
    ''' <param name="PO_Struct">格納先の構造体</param>
    ''' <remarks></remarks>
    Private Sub SetToStructHd(ByRef PI_dr As DataRow, ByRef PO_Struct As gtypMitHd)
        ' Copies one joined row into the header struct after Initialize. Text columns are trimmed,
        ' and enum columns are cast from their stored numbers. The three audit dates are formatted
        ' with the invariant culture as yyyy/MM/dd HH:mm:ss, so the string does not depend on the
        ' user's regional settings. A NULL in a date or numeric column makes the conversion throw,
        ' and the calling reader's Catch reports it.
        Const THIS_METHOD_NAME As String = "SetToStructHd"

        ' Initialize also replaces Bd with a new empty list, which the readers rely on to give
        ' each header its own list.
        Call PO_Struct.Initialize()

        PO_Struct.KAISYA_CD = PI_dr.Item("KAISYA_CD").ToString.Trim
        ' The readers compare this value with the next row's MDATA_NO to detect a header change.
        PO_Struct.MDATA_NO = CInt(PI_dr.Item("MDATA_NO"))
        PO_Struct.MIT_NO = PI_dr.Item("MIT_NO").ToString.Trim
        PO_Struct.DEN_YMD = PI_dr.Item("DEN_YMD").ToString.Trim
        ' CType casts the stored number to the enum without checking that it is a defined member.
        PO_Struct.MIT_STATE = CType(PI_dr.Item("MIT_STATE"), genmMitState)
        PO_Struct.JYU_KAKUDO = PI_dr.Item("JYU_KAKUDO").ToString.Trim
        PO_Struct.JYU_RELAY_FL = CType(PI_dr.Item("JYU_RELAY_FL"), genmJyuRelayFl)
        PO_Struct.TORIHIKI_CD = PI_dr.Item("TORIHIKI_CD").ToString.Trim
        PO_Struct.TORIHIKI_NM = PI_dr.Item("TORIHIKI_NM").ToString.Trim
        PO_Struct.YUKOKIGEN_CD = PI_dr.Item("YUKOKIGEN_CD").ToString.Trim
        PO_Struct.YUKOKIGEN_NM = PI_dr.Item("YUKOKIGEN_NM").ToString.Trim
        PO_Struct.NOUNYUKIGEN_CD = PI_dr.Item("NOUNYUKIGEN_CD").ToString.Trim
        PO_Struct.NOUNYUKIGEN_NM = PI_dr.Item("NOUNYUKIGEN_NM").ToString.Trim
        PO_Struct.START_YMD = PI_dr.Item("START_YMD").ToString.Trim
        PO_Struct.HAIT_YMD = PI_dr.Item("HAIT_YMD").ToString.Trim
        PO_Struct.HAIT_TIME = PI_dr.Item("HAIT_TIME").ToString.Trim
        PO_Struct.TOKSK_CD = PI_dr.Item("TOKSK_CD").ToString.Trim
        PO_Struct.TOKSK_NM1 = PI_dr.Item("TOKSK_NM1").ToString.Trim
        PO_Struct.TOKSK_NM2 = PI_dr.Item("TOKSK_NM2").ToString.Trim
        PO_Struct.GENBA_CD = PI_dr.Item("GENBA_CD").ToString.Trim
        PO_Struct.GENBA_NM1 = PI_dr.Item("GENBA_NM1").ToString.Trim
        PO_Struct.GENBA_NM2 = PI_dr.Item("GENBA_NM2").ToString.Trim
        PO_Struct.POST_NO = PI_dr.Item("POST_NO").ToString.Trim
        PO_Struct.ADR1 = PI_dr.Item("ADR1").ToString.Trim
        PO_Struct.ADR2 = PI_dr.Item("ADR2").ToString.Trim
        PO_Struct.TELNO = PI_dr.Item("TELNO").ToString.Trim
        PO_Struct.GOTANTOU = PI_dr.Item("GOTANTOU").ToString.Trim
        PO_Struct.TOKSK_TNO = PI_dr.Item("TOKSK_TNO").ToString.Trim
        PO_Struct.TAX_PROC_FL = CType(PI_dr.Item("TAX_PROC_FL"), genmTaxProcFl)
        PO_Struct.TAN_CD = PI_dr.Item("TAN_CD").ToString.Trim
        PO_Struct.BUKA_CD = PI_dr.Item("BUKA_CD").ToString.Trim
        PO_Struct.JIGYOU_CD = PI_dr.Item("JIGYOU_CD").ToString.Trim
        PO_Struct.KENMEI = PI_dr.Item("KENMEI").ToString.Trim
        PO_Struct.TEKI_CD = PI_dr.Item("TEKI_CD").ToString.Trim
        PO_Struct.TEKI_NM = PI_dr.Item("TEKI_NM").ToString.Trim
        PO_Struct.MEMO = PI_dr.Item("MEMO").ToString.Trim
        PO_Struct.CHECK_FL = PI_dr.Item("CHECK_FL")
        PO_Struct.DENHA_FL = PI_dr.Item("DENHA_FL")
        ' The 24-hour clock and zero padding give a fixed 19-character string; for example, a time
        ' of 9:05:03 p.m. becomes 21:05:03.
        PO_Struct.TRK_YMD = CDate(PI_dr.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.MNT_YMD = CDate(PI_dr.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.CHG_YMD = CDate(PI_dr.Item("CHG_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.INPMAN = PI_dr.Item("INPMAN").ToString.Trim
        ' Assigned through implicit conversion from Object. This is the value later handed to
        ' Lock_D01_MIT_HD for the version check.
        PO_Struct.CNTER = PI_dr.Item("CNTER")
        PO_Struct.M32_CNTER = PI_dr.Item("M32_CNTER")
        PO_Struct.M32_TAN_CD = PI_dr.Item("M32_TAN_CD").ToString.Trim
        PO_Struct.M32_KNG_HSU_FL = CType(PI_dr.Item("M32_KNG_HSU_FL"), genmKngHsuFl)
        PO_Struct.M32_TAX_HSU_FL = CType(PI_dr.Item("M32_TAX_HSU_FL"), genmTaxHsuFl)
        ' TOKSK_RM comes from the M32_TOKSK_RM alias, not from a D01 column.
        PO_Struct.TOKSK_RM = PI_dr.Item("M32_TOKSK_RM").ToString.Trim
        PO_Struct.TAN_RM = PI_dr.Item("TAN_RM").ToString.Trim
        PO_Struct.JIGYOU_RM = PI_dr.Item("JIGYOU_RM").ToString.Trim
        PO_Struct.INPMAN_RM = PI_dr.Item("INPMAN_RM").ToString.Trim
        PO_Struct.RelayJyuCnt = PI_dr.Item("RelayJyuCnt")

    End Sub

    ''' <summary>
    ''' DBから取得したDataRowの値を明細構造体へセット
    ''' </summary>
    ''' <param name="PI_dr">取得データ1行</param>
    ''' <param name="PO_BdStruct">格納先の構造体</param>
    ''' <remarks></remarks>
    Private Sub SetToStructBd(ByRef PI_dr As DataRow, ByRef PO_BdStruct As gtypMitBd)
        ' Fills a line from the normal row of a full read. It needs the body columns and the Bd_
        ' aliases, so it cannot take a header-only row. Initialize runs first, so DelChk is False,
        ' KousinSiji is Skip and KihonLine is empty until SetToStructBd2 fills it.
        Const THIS_METHOD_NAME As String = "SetToStructBd"

        Call PO_BdStruct.Initialize()

        ' Numeric columns are assigned straight from Object, relying on implicit conversion to
        ' Integer or Decimal.
        PO_BdStruct.MMEI_SEQ = PI_dr.Item("MMEI_SEQ")
        PO_BdStruct.LINE_NO = PI_dr.Item("LINE_NO")
        PO_BdStruct.DENKU_CD = PI_dr.Item("DENKU_CD").ToString.Trim
        PO_BdStruct.LOSS_FL = CType(PI_dr.Item("LOSS_FL"), genmMitLossFl)
        PO_BdStruct.JYU_SUMI_FL = CType(PI_dr.Item("JYU_SUMI_FL"), genmJyuSumiFl)
        PO_BdStruct.SOUKO_CD = PI_dr.Item("SOUKO_CD").ToString.Trim
        PO_BdStruct.HIN_CD = PI_dr.Item("HIN_CD").ToString.Trim
        PO_BdStruct.HIN_NM1 = PI_dr.Item("HIN_NM1").ToString.Trim
        PO_BdStruct.KIKAKU = PI_dr.Item("KIKAKU").ToString.Trim
        PO_BdStruct.HIN_SYU_CD = PI_dr.Item("HIN_SYU_CD").ToString.Trim
        PO_BdStruct.KAZEI_CD = PI_dr.Item("KAZEI_CD").ToString.Trim
        PO_BdStruct.ZEIRIT = PI_dr.Item("ZEIRIT")
        PO_BdStruct.SUR = PI_dr.Item("SUR")
        PO_BdStruct.TANI_NM = PI_dr.Item("TANI_NM").ToString.Trim
        PO_BdStruct.TANKA = PI_dr.Item("TANKA")
        PO_BdStruct.KIN = PI_dr.Item("KIN")
        PO_BdStruct.ZEIOFF = PI_dr.Item("ZEIOFF")
        PO_BdStruct.ZEI = PI_dr.Item("ZEI")
        PO_BdStruct.IKKATUZEI = PI_dr.Item("IKKATUZEI")
        PO_BdStruct.GENTANKA = PI_dr.Item("GENTANKA")
        PO_BdStruct.GENKA = PI_dr.Item("GENKA")
        PO_BdStruct.HAIT_KBN = PI_dr.Item("HAIT_KBN").ToString.Trim
        PO_BdStruct.HENK_KBN = PI_dr.Item("HENK_KBN").ToString.Trim
        PO_BdStruct.HENK_YMD = PI_dr.Item("HENK_YMD").ToString.Trim
        PO_BdStruct.TUKISU = PI_dr.Item("TUKISU")
        PO_BdStruct.NISSU = PI_dr.Item("NISSU")
        PO_BdStruct.HOSYO_NISSU = PI_dr.Item("HOSYO_NISSU")
        PO_BdStruct.BIKOU = PI_dr.Item("BIKOU").ToString.Trim
        PO_BdStruct.SIRSK_CD = PI_dr.Item("SIRSK_CD").ToString.Trim
        PO_BdStruct.CHECK_MK = PI_dr.Item("CHECK_MK")
        ' The Bd_ aliases carry D02's own audit columns; the unprefixed names in the row belong to
        ' the header.
        PO_BdStruct.TRK_YMD = CDate(PI_dr.Item("Bd_TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_BdStruct.MNT_YMD = CDate(PI_dr.Item("Bd_MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_BdStruct.CHG_YMD = CDate(PI_dr.Item("Bd_CHG_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_BdStruct.INPMAN = PI_dr.Item("Bd_INPMAN").ToString.Trim
        PO_BdStruct.CNTER = PI_dr.Item("Bd_CNTER")

        ' Clears the companion again, so the line gets one only when a KihonLine row with the same
        ' MMEI_SEQ follows.
        Call PO_BdStruct.KihonLine.Initialize()

        PO_BdStruct.DENKU_RM = PI_dr.Item("DENKU_RM").ToString.Trim
        PO_BdStruct.SOUKO_RM = PI_dr.Item("SOUKO_RM").ToString.Trim
        PO_BdStruct.HIN_SYU_RM = PI_dr.Item("HIN_SYU_RM").ToString.Trim
        PO_BdStruct.HIN_SYU_BNR = CType(PI_dr.Item("HIN_SYU_BNR"), genmHinSyuBnr)
        PO_BdStruct.KAZEI_RM = PI_dr.Item("KAZEI_RM").ToString.Trim
        PO_BdStruct.SIRSK_RM = PI_dr.Item("SIRSK_RM").ToString.Trim

        'ADD 2011/09/08
        PO_BdStruct.Hin_HIN_NM = PI_dr.Item("Hin_HIN_NM").ToString.Trim
        PO_BdStruct.Hin_JIGYOU_CD = PI_dr.Item("Hin_JIGYOU_CD").ToString.Trim
        PO_BdStruct.Hin_KAZEI_URICD = PI_dr.Item("Hin_KAZEI_URICD").ToString.Trim
        PO_BdStruct.Hin_KAZEI_SIRCD = PI_dr.Item("Hin_KAZEI_SIRCD").ToString.Trim
        PO_BdStruct.Hin_JISYA_TASYA_FL = CType(PI_dr.Item("Hin_JISYA_TASYA_FL"), genmJisyaTasyaFl)
        PO_BdStruct.Hin_HOSYO_NISSU = PI_dr.Item("Hin_HOSYO_NISSU")
        PO_BdStruct.Hin_IDLE_VALID_FL = CType(PI_dr.Item("Hin_IDLE_VALID_FL"), genmIdleValidKbn)
        PO_BdStruct.Hin_HGEN_TNK_NUKI = PI_dr.Item("Hin_HGEN_TNK_NUKI")
        PO_BdStruct.Hin_HGEN_TNK_NUKI_RENT = PI_dr.Item("Hin_HGEN_TNK_NUKI_RENT")
        PO_BdStruct.Hin_HGEN_TNK_NUKI_HI = PI_dr.Item("Hin_HGEN_TNK_NUKI_HI")
        PO_BdStruct.Hin_HGEN_TNK_NUKI_TUKI = PI_dr.Item("Hin_HGEN_TNK_NUKI_TUKI")
        PO_BdStruct.Hin_HURI_TNK_NUKI_KIHON = PI_dr.Item("Hin_HURI_TNK_NUKI_KIHON")
        PO_BdStruct.Hin_HGEN_TNK_NUKI_KIHON = PI_dr.Item("Hin_HGEN_TNK_NUKI_KIHON")
        PO_BdStruct.Hin_MESSON_TNK_NUKI = PI_dr.Item("Hin_MESSON_TNK_NUKI")
        PO_BdStruct.Hin_MESSON_GEN_TNK_NUKI = PI_dr.Item("Hin_MESSON_GEN_TNK_NUKI")
        PO_BdStruct.Hin_TANI_JUR = PI_dr.Item("Hin_TANI_JUR")
        PO_BdStruct.Hin_ZAIKO_YOUHI = CType(PI_dr.Item("Hin_ZAIKO_YOUHI"), genmZaikoYouhi)
        PO_BdStruct.Hin_GENKA_HOU = CType(PI_dr.Item("Hin_GENKA_HOU"), genmGenkaHou)
        ' The flag is compared with 1, so any other stored value, including the ISNULL default of
        ' 0, gives False.
        PO_BdStruct.Hin_TANPIN_FL = (CInt(PI_dr.Item("Hin_TANPIN_FL")) = 1)

    End Sub

    ''' <summary>
    ''' DBから取得したDataRowの値を明細構造体へセット
    ''' </summary>
    ''' <param name="PI_dr">取得データ1行</param>
    ''' <param name="PO_Bd2Struct">格納先の構造体</param>
    ''' <remarks></remarks>
    Private Sub SetToStructBd2(ByRef PI_dr As DataRow, ByRef PO_Bd2Struct As gtypMitBd2)
        ' Fills a line's companion from a KihonLine row. Only the tax code and rate, the price,
        ' amount and tax figures, and the row's own CNTER are read. Shared columns such as SUR and
        ' LINE_NO are not read, because the write methods take them from the parent line.
        Const THIS_METHOD_NAME As String = "SetToStructBd2"

        Call PO_Bd2Struct.Initialize()

        ' Marks the companion as loaded from the table.
        PO_Bd2Struct.ExistLine = True
        PO_Bd2Struct.KAZEI_CD = PI_dr.Item("KAZEI_CD").ToString.Trim
        PO_Bd2Struct.KAZEI_RM = PI_dr.Item("KAZEI_RM").ToString.Trim
        PO_Bd2Struct.ZEIRIT = PI_dr.Item("ZEIRIT")
        PO_Bd2Struct.TANKA = PI_dr.Item("TANKA")
        PO_Bd2Struct.KIN = PI_dr.Item("KIN")
        PO_Bd2Struct.ZEIOFF = PI_dr.Item("ZEIOFF")
        PO_Bd2Struct.ZEI = PI_dr.Item("ZEI")
        PO_Bd2Struct.IKKATUZEI = PI_dr.Item("IKKATUZEI")
        PO_Bd2Struct.GENTANKA = PI_dr.Item("GENTANKA")
        PO_Bd2Struct.GENKA = PI_dr.Item("GENKA")
        ' The companion's version is taken from its own row, not from the normal row.
        PO_Bd2Struct.CNTER = PI_dr.Item("Bd_CNTER")

    End Sub

    ''' <summary>
    ''' 見積データを１件追加
    ''' </summary>
    ''' <param name="PI_HdStruct">追加データ</param>
    ''' <param name="PI_MntYmd">追加日時</param>
    ''' <param name="PI_CanCommit">コミット実行の指示</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ格納変数</param>
    ''' <param name="PO_SaiWrnMsg">警告メッセージ格納変数（採番時の警告）</param>
    ''' <returns>
    ''' 0     : 正常
    ''' 0以外 : エラー
    ''' </returns>
    ''' <remarks></remarks>
    Public Function InsertOneDenpyo(ByRef PI_HdStruct As gtypMitHd, _
                                    ByVal PI_MntYmd As String, _
                                    ByVal PI_CanCommit As Boolean, _
                                    ByRef PO_ErrMsg As String, _
                                    ByRef PO_SaiWrnMsg As String) As Integer

        ' Creates a new header with its lines. The steps are: check DEN_YMD against the input
        ' window, optionally begin a transaction, draw MDATA_NO and possibly MIT_NO from
        ' FK01_GetSaiban, insert the header, insert each Add line and its Add companion, copy the
        ' stored rows to the log tables when gunyRIREKI_KBN is Yes, then commit. With PI_CanCommit
        ' False the caller owns the transaction, and this method never begins, commits or rolls
        ' back.
        Const THIS_METHOD_NAME As String = "InsertOneDenpyo"
        InsertOneDenpyo = PUBCONST.RTN_ERR 'エラー値をデフォルトに

        Dim wResult As Integer
        ' True while this method holds an open transaction. Finally rolls back whenever it is
        ' still True, which covers every Exit Function and every exception.
        Dim wExistTrans As Boolean = False
        Dim wSaiban As FKDef.typSaiban

        Try
            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""

            '伝票日付チェック
            If Trim(gunyINP_MIN_YMD_JYUHTU) <> "" Then
                ' Blank limits are skipped. Otherwise the dates are compared as strings, so both
                ' must share one fixed-width format. A DEN_YMD that sorts below the lower limit is
                ' rejected before any transaction starts.
                If gunyINP_MIN_YMD_JYUHTU > PI_HdStruct.DEN_YMD Then
                    PO_ErrMsg = "見積日には、受発注入力可能年月日自(" & Com06.ToYMDFormat(gunyINP_MIN_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ指定可能です。"
                    Exit Function
                End If
            End If

            If Trim(gunyINP_MAX_YMD_JYUHTU) <> "" Then
                ' Upper limit, inclusive: a DEN_YMD equal to the limit passes.
                If PI_HdStruct.DEN_YMD > gunyINP_MAX_YMD_JYUHTU Then
                    PO_ErrMsg = "見積日には、受発注入力可能年月日至(" & Com06.ToYMDFormat(gunyINP_MAX_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ指定可能です。"
                    Exit Function
                End If
            End If


            ' A transaction is begun only when this call is to commit. A failed begin returns
            ' before anything is written.
            If PI_CanCommit = True Then
                ' The header insert, the line inserts and the log copies below all run on m_Com01
                ' inside this transaction.
                Dim wComResult As Com01Def.Com01Err = m_Com01.BeginTrans
                If wComResult <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                wExistTrans = True
            End If

            '採番処理
            wResult = FK01_GetSaiban(True, "C", PI_HdStruct.DEN_YMD, wSaiban.SAIBANHOU, wSaiban.DATA_NO, wSaiban.DEN_NO, PO_ErrMsg, wSaiban.MIN_NO, wSaiban.MAX_NO)
            ' If number allocation fails, the message it put in PO_ErrMsg is returned as is.
            If wResult <> PUBCONST.RTN_OK Then Exit Function

            ' The new number is written into the caller's struct, which is passed ByRef. It stays
            ' there even if a later step fails and the transaction is rolled back.
            PI_HdStruct.MDATA_NO = wSaiban.DATA_NO

            ' MIT_NO is taken from the allocation unless the method returned is Nyuryoku; in that
            ' case the caller's MIT_NO is kept.
            If wSaiban.SAIBANHOU <> genmSaibanHou.Nyuryoku Then
                PI_HdStruct.MIT_NO = wSaiban.DEN_NO 'データNoセット
            End If

            'ヘッダー部追加
            wResult = Me.Insert_D01_MIT_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg)
            ' The header is inserted before any line, so the lines always follow an existing
            ' header row within the transaction.
            If wResult <> PUBCONST.RTN_OK Then Exit Function

            ' Only lines marked Add are written; Skip, Upd and Del entries are ignored for a new
            ' header. Insert_D01_MIT_HD still counts every line not marked Del in TOTAL_KIN and
            ' LINE_CNT.
            For ii As Integer = 0 To PI_HdStruct.Bd.Count - 1
                Select Case CType(PI_HdStruct.Bd(ii).KousinSiji, enmKouSiji)
                    Case enmKouSiji.Add
                        '明細部追加
                        wResult = Me.Insert_D02_MIT_BD_NrmLine(PI_HdStruct.KAISYA_CD, _
                                                               PI_HdStruct.MDATA_NO, _
                                                               PI_HdStruct.MIT_NO, _
                                                               PI_HdStruct.Bd(ii), _
                                                               PI_MntYmd, _
                                                               PO_ErrMsg)
                        If wResult <> PUBCONST.RTN_OK Then Exit Function

                        '自動税行追加
                        Select Case CType(PI_HdStruct.Bd(ii).KihonLine.KousinSiji, enmKouSiji)
                            ' The companion row is inserted after its normal row, and only when
                            ' its own KousinSiji is Add.
                            Case enmKouSiji.Add
                                wResult = Me.Insert_D02_MIT_BD_SubLine(PI_HdStruct.KAISYA_CD, _
                                                                       PI_HdStruct.MDATA_NO, _
                                                                       PI_HdStruct.MIT_NO, _
                                                                       PI_HdStruct.Bd(ii), _
                                                                       genmGyoSyuFl.KihonLine, _
                                                                       PI_HdStruct.Bd(ii).KihonLine, _
                                                                       PI_MntYmd, PO_ErrMsg)
                                If wResult <> PUBCONST.RTN_OK Then Exit Function
                        End Select

                End Select
            Next

            '過去履歴データ登録
            If gunyRIREKI_KBN = genmRirekiKbn.Yes Then 'gunyRIREKI_KBN_RENDOU ADD 2014/02/06 None Yesに

                ' The log copies are made with INSERT ... SELECT from the rows just written, so
                ' they must follow the inserts. The log rows are tagged Insert.
                wResult = Me.Insert_DR01_MIT_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.MDATA_NO, genmLogKbn.Insert, PI_MntYmd, PO_ErrMsg)
                If wResult <> PUBCONST.RTN_OK Then Exit Function

                wResult = Me.Insert_DR02_MIT_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.MDATA_NO, genmLogKbn.Insert, PI_MntYmd, PO_ErrMsg)
                If wResult <> PUBCONST.RTN_OK Then Exit Function
            End If
            ' Clearing wExistTrans after Commit stops Finally from rolling back a committed
            ' transaction.
            If PI_CanCommit = True Then
                m_Com01.Commit()
                wExistTrans = False
            End If

            '採番がExistの場合、残り8桁を切ったら警告メッセージを設定
            'NO:M031004
            If wSaiban.MAX_NO <> 0 AndAlso (wSaiban.MAX_NO - wSaiban.DATA_NO) < 50000000 Then
                ' This runs after the commit and does not change the result. Example: a MAX_NO of
                ' 99,999,999 and a DATA_NO of 60,000,000 leave 39,999,999, which is under
                ' 50,000,000, so the warning shows 39,999,999. A MAX_NO of 0 skips the check.
                PO_SaiWrnMsg = "*** 警告 ***" & vbCrLf & vbCrLf & _
                        "伝票分類＝見積のデータNoが、" & vbCrLf & _
                        "あと " & Format((wSaiban.MAX_NO - wSaiban.DATA_NO), "#,##0") & " 件で採番範囲の上限に達します。" & vbCrLf & vbCrLf & _
                        "システム担当者に連絡して下さい。"
            End If

            '処理正常時終了
            InsertOneDenpyo = PUBCONST.RTN_OK

        Catch ex As Exception
            ' The exception text and this method's name become the message, and the result stays
            ' RTN_ERR.
            Dim wSF As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + wSF.GetMethod.ReflectedType.ToString + vbCrLf + wSF.GetMethod.Name
        Finally
            ' Exit Function inside the Try still runs this Finally, so every failure after
            ' BeginTrans is rolled back here.
            If PI_CanCommit = True Then
                If wExistTrans = True Then
                    m_Com01.RollBack()
                    wExistTrans = False
                End If
            End If
        End Try
    End Function

    ''' <summary>
    ''' 見積データを更新
    ''' </summary>
    ''' <param name="PI_HdStruct">更新するデータ送信用構造体</param>
    ''' <param name="PI_MntYmd">更新日時</param>
    ''' <param name="PI_CanCommit">コミット実行の指示</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ格納変数</param>
    ''' <returns>
    ''' 0     : 正常
    ''' 0以外 : エラー
    ''' </returns>
    ''' <remarks></remarks>
    Public Function UpdateOneDenpyo(ByRef PI_HdStruct As gtypMitHd, _
                                    ByVal PI_MntYmd As String, _
                                    ByVal PI_CanCommit As Boolean, _
                                    ByRef PO_ErrMsg As String) As Integer

        ' Rewrites an existing header and applies each line's KousinSiji. The steps are: date
        ' window check, optional transaction, Lock_D01_MIT_HD with the CNTER the caller read,
        ' header update (which raises CNTER), per-line inserts, updates and deletes, log copies of
        ' the new state, then commit. Lock results -100 and -150 are returned unchanged, so
        ' callers can tell a changed or vanished header from other failures.
        Const THIS_METHOD_NAME As String = "UpdateOneDenpyo"
        UpdateOneDenpyo = PUBCONST.RTN_ERR 'エラー値をデフォルトに

        Dim wResult As Integer
        Dim wExistTrans As Boolean = False
        ' Update_D01_MIT_HD raises PI_HdStruct.CNTER in place before its SQL runs. Keeping the old
        ' value lets Finally undo that when the whole update fails, so a retry still matches the
        ' stored CNTER.
        Dim wOldCnter As Integer = PI_HdStruct.CNTER

        Try
            PO_ErrMsg = ""

            '伝票日付チェック
            If Trim(gunyINP_MIN_YMD_JYUHTU) <> "" Then
                ' The check uses the new DEN_YMD in the struct, so moving a header's date outside
                ' the window is refused.
                If gunyINP_MIN_YMD_JYUHTU > PI_HdStruct.DEN_YMD Then
                    PO_ErrMsg = "指定されたデータは、見積日が受発注入力可能年月日自(" & Com06.ToYMDFormat(gunyINP_MIN_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")未満のため、修正できません。"
                    Exit Function
                End If
            End If

            If Trim(gunyINP_MAX_YMD_JYUHTU) <> "" Then
                If PI_HdStruct.DEN_YMD > gunyINP_MAX_YMD_JYUHTU Then
                    PO_ErrMsg = "指定されたデータは、見積日が受発注入力可能年月日至(" & Com06.ToYMDFormat(gunyINP_MAX_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")超のため、修正できません。"
                    Exit Function
                End If
            End If

            If PI_CanCommit = True Then
                Dim wComResult As Com01Def.Com01Err = m_Com01.BeginTrans
                If wComResult <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                wExistTrans = True
            End If

            'D01_MIT_HD 行ロック
            wResult = Me.Lock_D01_MIT_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.MDATA_NO, PO_ErrMsg, PI_HdStruct.CNTER)
            ' Passing the caller's CNTER makes the lock act as the version check as well. It
            ' returns -100 when another update has raised CNTER since the read, and -150 when the
            ' header is gone; these are passed straight out.
            Select Case wResult
                Case -100, -150     '他処理中・削除済みエラーは注意
                    UpdateOneDenpyo = wResult
                    Exit Function
                Case PUBCONST.RTN_OK

                ' Any other lock failure returns RTN_ERR with the lock method's message.
                Case Else
                    Exit Function
            End Select

            'D01_MIT_HD 更新
            wResult = Me.Update_D01_MIT_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg)
            If wResult <> PUBCONST.RTN_OK Then Exit Function


            ' Per line: Add inserts the normal row and, if the companion is marked Add, the
            ' companion too. Upd updates the normal row, then inserts, updates or deletes the
            ' companion according to the companion's own KousinSiji. Del deletes every row of that
            ' MMEI_SEQ. Skip does nothing.
            For ii As Integer = 0 To PI_HdStruct.Bd.Count - 1
                Select Case CType(PI_HdStruct.Bd(ii).KousinSiji, enmKouSiji)
                    Case enmKouSiji.Add
                        '明細部追加
                        wResult = Me.Insert_D02_MIT_BD_NrmLine(PI_HdStruct.KAISYA_CD, _
                                                               PI_HdStruct.MDATA_NO, _
                                                               PI_HdStruct.MIT_NO, _
                                                               PI_HdStruct.Bd(ii), _
                                                               PI_MntYmd, _
                                                               PO_ErrMsg)
                        If wResult <> PUBCONST.RTN_OK Then Exit Function

                        '自動税行追加
                        Select Case CType(PI_HdStruct.Bd(ii).KihonLine.KousinSiji, enmKouSiji)
                            Case enmKouSiji.Add
                                wResult = Me.Insert_D02_MIT_BD_SubLine(PI_HdStruct.KAISYA_CD, _
                                                                       PI_HdStruct.MDATA_NO, _
                                                                       PI_HdStruct.MIT_NO, _
                                                                       PI_HdStruct.Bd(ii), _
                                                                       genmGyoSyuFl.KihonLine, _
                                                                       PI_HdStruct.Bd(ii).KihonLine, _
                                                                       PI_MntYmd, PO_ErrMsg)
                                If wResult <> PUBCONST.RTN_OK Then Exit Function
                        End Select

                    ' An Upd line whose companion is Skip leaves the companion row untouched, even
                    ' if LINE_NO or SUR changed on the normal row.
                    Case enmKouSiji.Upd
                        '明細部更新
                        wResult = Me.Update_D02_MIT_BD_NrmLine(PI_HdStruct.KAISYA_CD, _
                                                               PI_HdStruct.MDATA_NO, _
                                                               PI_HdStruct.MIT_NO, _
                                                               PI_HdStruct.Bd(ii), _
                                                               PI_MntYmd, _
                                                               PO_ErrMsg)
                        If wResult <> PUBCONST.RTN_OK Then Exit Function

                        '自動税行更新
                        Select Case CType(PI_HdStruct.Bd(ii).KihonLine.KousinSiji, enmKouSiji)
                            Case enmKouSiji.Add
                                wResult = Me.Insert_D02_MIT_BD_SubLine(PI_HdStruct.KAISYA_CD, _
                                                                       PI_HdStruct.MDATA_NO, _
                                                                       PI_HdStruct.MIT_NO, _
                                                                       PI_HdStruct.Bd(ii), _
                                                                       genmGyoSyuFl.KihonLine, _
                                                                       PI_HdStruct.Bd(ii).KihonLine, _
                                                                       PI_MntYmd, PO_ErrMsg)
                                If wResult <> PUBCONST.RTN_OK Then Exit Function

                            Case enmKouSiji.Upd
                                wResult = Me.Update_D02_MIT_BD_SubLine(PI_HdStruct.KAISYA_CD, _
                                                                       PI_HdStruct.MDATA_NO, _
                                                                       PI_HdStruct.MIT_NO, _
                                                                       PI_HdStruct.Bd(ii), _
                                                                       genmGyoSyuFl.KihonLine, _
                                                                       PI_HdStruct.Bd(ii).KihonLine, _
                                                                       PI_MntYmd, PO_ErrMsg)
                                If wResult <> PUBCONST.RTN_OK Then Exit Function

                            ' Passing KihonLine as the flag limits the delete to the companion
                            ' row, leaving the normal row that was just updated.
                            Case enmKouSiji.Del
                                wResult = Me.Delete_D02_MIT_BD(PI_HdStruct.KAISYA_CD, _
                                                               PI_HdStruct.MDATA_NO, _
                                                               PO_ErrMsg, _
                                                               PI_HdStruct.Bd(ii).MMEI_SEQ, _
                                                               genmGyoSyuFl.KihonLine)
                                If wResult <> PUBCONST.RTN_OK Then Exit Function

                        End Select

                    ' -1 for the flag removes both the normal row and the companion row of this
                    ' MMEI_SEQ in one statement.
                    Case enmKouSiji.Del
                        '明細部削除
                        wResult = Me.Delete_D02_MIT_BD(PI_HdStruct.KAISYA_CD, _
                                                       PI_HdStruct.MDATA_NO, _
                                                       PO_ErrMsg, _
                                                       PI_HdStruct.Bd(ii).MMEI_SEQ, _
                                                       -1)
                        If wResult <> PUBCONST.RTN_OK Then Exit Function

                End Select
            Next


            '過去履歴データ登録
            If gunyRIREKI_KBN = genmRirekiKbn.Yes Then 'gunyRIREKI_KBN_RENDOU ADD 2014/02/06 None Yesに

                ' Logged after the changes, so the log holds the updated header and all of its
                ' current body rows, tagged Update.
                wResult = Me.Insert_DR01_MIT_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.MDATA_NO, genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                If wResult <> PUBCONST.RTN_OK Then Exit Function

                wResult = Me.Insert_DR02_MIT_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.MDATA_NO, genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                If wResult <> PUBCONST.RTN_OK Then Exit Function
            End If

            If PI_CanCommit = True Then
                m_Com01.Commit()
                wExistTrans = False
            End If

            '処理正常時終了
            UpdateOneDenpyo = PUBCONST.RTN_OK

        Catch ex As Exception
            Dim wSF As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + wSF.GetMethod.ReflectedType.ToString + vbCrLf + wSF.GetMethod.Name
        Finally
            ' This runs after success, failure and exception alike. Any result other than RTN_OK,
            ' including -100 and -150, puts the caller's CNTER back to the value that was read.
            If UpdateOneDenpyo <> PUBCONST.RTN_OK Then
                PI_HdStruct.CNTER = wOldCnter
            End If
            If PI_CanCommit = True Then
                If wExistTrans = True Then
                    m_Com01.RollBack()
                    wExistTrans = False
                End If
            End If
        End Try

    End Function

    ''' <summary>
    ''' 見積データヘッダー＆ボディーを削除
    ''' </summary>
    ''' <param name="PI_HdStruct">削除するデータ送信用構造体</param>
    ''' <param name="PI_MntYmd">削除日時</param>
    ''' <param name="PI_CanCommit">コミット実行の指示</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ格納変数</param>
    ''' <returns>
    ''' 0     : 正常
    ''' 0以外 : エラー
    ''' </returns>
    ''' <remarks></remarks>
    Public Function DeleteOneDenpyo(ByRef PI_HdStruct As gtypMitHd, _
                                    ByVal PI_MntYmd As String, _
                                    ByVal PI_CanCommit As Boolean, _
                                    ByRef PO_ErrMsg As String) As Integer

        ' Removes a header and all of its body rows. It first locks and version-checks the header,
        ' then copies the header and body into the log tables while they still exist. It then
        ' deletes the header and the body, in one transaction when PI_CanCommit is True.
        Const THIS_METHOD_NAME As String = "DeleteOneDenpyo"
        DeleteOneDenpyo = PUBCONST.RTN_ERR 'エラー値をデフォルトに

        Dim wResult As Integer
        Dim wExistTrans As Boolean = False

        Try
            PO_ErrMsg = ""

            '伝票日付チェック
            If Trim(gunyINP_MIN_YMD_JYUHTU) <> "" Then
                ' Uses the struct's DEN_YMD, so a header dated outside the input window cannot be
                ' deleted.
                If gunyINP_MIN_YMD_JYUHTU > PI_HdStruct.DEN_YMD Then
                    PO_ErrMsg = "指定されたデータは、見積日が受発注入力可能年月日自(" & Com06.ToYMDFormat(gunyINP_MIN_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")未満のため、削除できません。"
                    Exit Function
                End If
            End If

            If Trim(gunyINP_MAX_YMD_JYUHTU) <> "" Then
                If PI_HdStruct.DEN_YMD > gunyINP_MAX_YMD_JYUHTU Then
                    PO_ErrMsg = "指定されたデータは、見積日が受発注入力可能年月日至(" & Com06.ToYMDFormat(gunyINP_MAX_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")超のため、削除できません。"
                    Exit Function
                End If
            End If

            If PI_CanCommit = True Then
                Dim wComResult As Com01Def.Com01Err = m_Com01.BeginTrans

                If wComResult <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If

                wExistTrans = True
            End If

            'D01_MIT_HD 行ロック
            wResult = Me.Lock_D01_MIT_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.MDATA_NO, PO_ErrMsg, PI_HdStruct.CNTER)
            Select Case wResult
                ' Same return rules as in UpdateOneDenpyo: a CNTER mismatch refuses the delete
                ' with -100.
                Case -100, -150     '他処理中・削除済みエラーは注意
                    DeleteOneDenpyo = wResult
                    Exit Function
                Case PUBCONST.RTN_OK

                Case Else
                    Exit Function

            End Select

            '過去履歴データ登録(削除直前のデータ)
            If gunyRIREKI_KBN = genmRirekiKbn.Yes Then 'gunyRIREKI_KBN_RENDOU ADD 2014/02/06 None Yesに

                ' Logged before the deletes, because the log statements copy from the live rows.
                ' Delete-tagged log rows take gstrInpMan as INPMAN.
                wResult = Me.Insert_DR01_MIT_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.MDATA_NO, genmLogKbn.Delete, PI_MntYmd, PO_ErrMsg)
                If wResult <> PUBCONST.RTN_OK Then Exit Function

                wResult = Me.Insert_DR02_MIT_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.MDATA_NO, genmLogKbn.Delete, PI_MntYmd, PO_ErrMsg)
                If wResult <> PUBCONST.RTN_OK Then Exit Function
            End If

            'ヘッダ削除
            wResult = Me.Delete_D01_MIT_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.MDATA_NO, PO_ErrMsg)
            ' Delete_D01_MIT_HD does not check how many rows were affected, so the lock step above
            ' is what proves the header existed.
            If wResult <> PUBCONST.RTN_OK Then
                Exit Function
            End If

            'ボディ削除
            wResult = Me.Delete_D02_MIT_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.MDATA_NO, PO_ErrMsg)
            ' Called without an MMEI_SEQ or a flag, so every D02 row of this MDATA_NO is removed.
            If wResult <> PUBCONST.RTN_OK Then
                Exit Function
            End If

            If PI_CanCommit = True Then
                m_Com01.Commit()
                wExistTrans = False
            End If

            '処理正常時終了
            DeleteOneDenpyo = PUBCONST.RTN_OK

        Catch ex As Exception
            Dim wSF As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + wSF.GetMethod.ReflectedType.ToString + vbCrLf + wSF.GetMethod.Name
        Finally
            ' Every failure after BeginTrans, including one in the log copies, rolls back here, so
            ' the header and body are never left half deleted by this method.
            If PI_CanCommit = True Then
                If wExistTrans = True Then
                    m_Com01.RollBack()
                    wExistTrans = False
                End If
            End If
        End Try

    End Function

#Region "見積データ"

    ''' <summary>
    ''' 見積データヘッダーの排他制御を目的にした行ロック処理
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社CD</param>
    ''' <param name="PI_MDataNo">データ№</param>
    ''' <param name="PO_ErrMsg"></param> 
    ''' <param name="PI_OldCnter">行ロック前に保持していたCNTER値 省略可（default:-1) ※省略時はCNTER値のチェックをしない</param>
    ''' <returns>戻り値 0:OK 0以外:NG</returns>
    ''' <remarks></remarks>
    Public Function Lock_D01_MIT_HD(ByVal PI_KaisyaCd As String, _
                                    ByVal PI_MDataNo As Integer, _
                                    ByRef PO_ErrMsg As String, _
                                    Optional ByVal PI_OldCnter As Integer = -1) As Integer

        ' Locks one header row and optionally checks its version. It returns RTN_OK; -150 when
        ' Com01 reports Inv; -100 when the stored CNTER differs from PI_OldCnter; and RTN_ERR for
        ' a lock error or any other failure, with a message naming the MDATA_NO.
        Const THIS_METHOD_NAME As String = "Lock_D01_MIT_HD"
        Lock_D01_MIT_HD = PUBCONST.RTN_ERR

        Dim wResult As Com01Def.Com01Err
        Dim wSql As String
        Dim wDs As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            wSql = ""
            ' The UPDLOCK hint makes SQL Server hold an update lock on the row until the
            ' surrounding transaction ends. Outside a transaction the lock lasts only for this
            ' statement.
            wSql &= "SELECT CNTER FROM D01_MIT_HD WITH (UPDLOCK) "

            wSql &= "WHERE "
            wSql &= " MDATA_NO = " & PI_MDataNo & " AND "
            wSql &= " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            'アダプタ生成  データセット生成
            wDs = New DataSet

            '読込
            wResult = m_Com01.ExecuteAdapter(wSql, wDs, "")

            '例外エラーの場合
            If wResult <> Com01Def.Com01Err.Ok Then
                ' LockErr means another session holds the row. This path returns RTN_ERR, not
                ' -100.
                If wResult = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他の処理で処理中のため更新できません。"
                    PO_ErrMsg &= vbCrLf & "(見積データヘッダ　データNo[" & PI_MDataNo & "])"
                    Exit Function
                ElseIf wResult = Com01Def.Com01Err.Inv Then
                    '対象レコードがない場合エラー
                    Lock_D01_MIT_HD = -150
                    ' Inv, reported when the header row is not found, is turned into -150 so
                    ' callers can report a deleted header.
                    PO_ErrMsg = "対象の見積データは既に削除されています。"
                    PO_ErrMsg &= vbCrLf & "(見積データヘッダ　データNo[" & PI_MDataNo & "])"
                    Exit Function
                Else
                    PO_ErrMsg = "対象の見積データのロックに失敗しました。"
                    PO_ErrMsg &= vbCrLf & "(見積データヘッダ　データNo[" & PI_MDataNo & "])"
                    Exit Function
                End If
            End If

            'CNTERチェック
            If PI_OldCnter <> -1 Then
                ' Example: the screen read CNTER 3, then another session's update stored 4; the
                ' comparison fails and -100 is returned. A PI_OldCnter of -1 skips this check, as
                ' does the -1 that Initialize leaves in a header that was never read.
                Dim wTable As DataTable = wDs.Tables(0)
                Dim wDr As DataRow = wTable.Rows(0)

                '画面表示時点からcnter値が増加している場合
                If CInt(wDr.Item("CNTER")) <> PI_OldCnter Then
                    ' -100 is also returned when the same terminal updated the header since it was
                    ' read, because only the number is compared.
                    Lock_D01_MIT_HD = -100
                    PO_ErrMsg = "対象の見積データに対して他端末もしくは自端末により更新処理が行われています。"
                    PO_ErrMsg &= vbCrLf & "(見積データヘッダ　データNo[" & PI_MDataNo & "])"
                    Exit Function
                End If
            End If

            '処理正常時終了
            Lock_D01_MIT_HD = PUBCONST.RTN_OK

        Catch ex As Exception
            Dim wSF As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + wSF.GetMethod.ReflectedType.ToString + vbCrLf + wSF.GetMethod.Name
        Finally
            'DataSet解放
            Try
                If wDs IsNot Nothing Then
                    wDs.Dispose()
                    wDs = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

    End Function

    ''' <summary>
    ''' 見積データヘッダーを追加
    ''' </summary>
    ''' <param name="PI_HdStruct">更新データ</param>
    ''' <param name="PI_MntYmd">更新日時</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ格納変数</param> 
    ''' <returns>戻り値 0:OK 0以外:NG</returns>
    ''' <remarks></remarks>
    Public Function Insert_D01_MIT_HD(ByRef PI_HdStruct As gtypMitHd, _
                                      ByVal PI_MntYmd As String, _
                                      ByRef PO_ErrMsg As String) As Integer
        ' Inserts one header row with values written as SQL literals. TOTAL_KIN and LINE_CNT are
        ' derived from Bd here rather than taken from the struct. CNTER starts at 0, MNT_PG_ID is
        ' the fixed 'C30', MNT_PC_NM is gstrTanmatuName, and TRK_YMD, MNT_YMD and CHG_YMD all get
        ' PI_MntYmd.
        Const THIS_METHOD_NAME As String = "Insert_D01_MIT_HD"
        Insert_D01_MIT_HD = PUBCONST.RTN_ERR 'エラー値をデフォルトに

        Dim wResult As Com01Def.Com01Err
        Dim wSb As New StringBuilder

        Try
            PO_ErrMsg = ""

            wSb.Length = 0

            '20130807 Add
            Call wSb.AppendLine("INSERT INTO D01_MIT_HD (")

            '20130807 Add
            Call wSb.AppendLine(" KAISYA_CD, ")
            Call wSb.AppendLine(" MDATA_NO, ")
            Call wSb.AppendLine(" MIT_NO, ")
            Call wSb.AppendLine(" DEN_YMD, ")
            Call wSb.AppendLine(" MIT_STATE, ")
            Call wSb.AppendLine(" JYU_KAKUDO, ")
            Call wSb.AppendLine(" JYU_RELAY_FL, ")
            Call wSb.AppendLine(" TORIHIKI_CD, ")
            Call wSb.AppendLine(" TORIHIKI_NM, ")
            Call wSb.AppendLine(" YUKOKIGEN_CD, ")
            Call wSb.AppendLine(" YUKOKIGEN_NM, ")
            Call wSb.AppendLine(" NOUNYUKIGEN_CD, ")
            Call wSb.AppendLine(" NOUNYUKIGEN_NM, ")
            Call wSb.AppendLine(" START_YMD, ")
            Call wSb.AppendLine(" HAIT_YMD, ")
            Call wSb.AppendLine(" HAIT_TIME, ")
            Call wSb.AppendLine(" TOKSK_CD, ")
            Call wSb.AppendLine(" TOKSK_NM1, ")
            Call wSb.AppendLine(" TOKSK_NM2, ")
            Call wSb.AppendLine(" GENBA_CD, ")
            Call wSb.AppendLine(" GENBA_NM1, ")
            Call wSb.AppendLine(" GENBA_NM2, ")
            Call wSb.AppendLine(" POST_NO, ")
            Call wSb.AppendLine(" ADR1, ")
            Call wSb.AppendLine(" ADR2, ")
            Call wSb.AppendLine(" TELNO, ")
            Call wSb.AppendLine(" GOTANTOU, ")
            Call wSb.AppendLine(" TOKSK_TNO, ")
            Call wSb.AppendLine(" TAX_PROC_FL, ")
            Call wSb.AppendLine(" TAN_CD, ")
            Call wSb.AppendLine(" BUKA_CD, ")
            Call wSb.AppendLine(" JIGYOU_CD, ")
            Call wSb.AppendLine(" KENMEI, ")
            Call wSb.AppendLine(" TEKI_CD, ")
            Call wSb.AppendLine(" TEKI_NM, ")
            Call wSb.AppendLine(" MEMO, ")
            Call wSb.AppendLine(" CHECK_FL, ")
            Call wSb.AppendLine(" DENHA_FL, ")
            Call wSb.AppendLine(" TOTAL_KIN, ")
            Call wSb.AppendLine(" LINE_CNT, ")
            Call wSb.AppendLine(" MNT_PG_ID, ")
            Call wSb.AppendLine(" MNT_PC_NM, ")
            Call wSb.AppendLine(" TRK_YMD, ")
            Call wSb.AppendLine(" MNT_YMD, ")
            Call wSb.AppendLine(" CHG_YMD, ")
            Call wSb.AppendLine(" INPMAN, ")
            Call wSb.AppendLine(" CNTER ")

            '20130807 Modi
            Call wSb.AppendLine(") VALUES (")
            ' Quotes in text values are doubled so that a value containing ' stays inside its
            ' literal.
            Call wSb.AppendLine(" '" & Replace(PI_HdStruct.KAISYA_CD, "'", "''") & "', ")
            Call wSb.AppendLine(" " & PI_HdStruct.MDATA_NO & ", ")
            ' Stored trimmed and left-padded to 9 characters, the same form that MakeSqlRead
            ' compares against and that the body rows store.
            Call wSb.AppendLine(" '" & Replace(PI_HdStruct.MIT_NO.Trim.PadLeft(9), "'", "''") & "', ")
            Call wSb.AppendLine(" '" & Replace(PI_HdStruct.DEN_YMD, "'", "''") & "', ")
            ' Enum values are concatenated as their numbers.
            Call wSb.AppendLine(" " & PI_HdStruct.MIT_STATE & ", ")
            Call wSb.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.JYU_KAKUDO, False) & "', ")
            Call wSb.AppendLine(" " & PI_HdStruct.JYU_RELAY_FL & ", ")
            Call wSb.AppendLine(" '" & Replace(PI_HdStruct.TORIHIKI_CD, "'", "''") & "', ")
            Call wSb.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.TORIHIKI_NM, False) & "', ")
            Call wSb.AppendLine(" '" & Replace(PI_HdStruct.YUKOKIGEN_CD, "'", "''") & "', ")
            Call wSb.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.YUKOKIGEN_NM, False) & "', ")
            Call wSb.AppendLine(" '" & Replace(PI_HdStruct.NOUNYUKIGEN_CD, "'", "''") & "', ")
            Call wSb.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.NOUNYUKIGEN_NM, False) & "', ")
            Call wSb.AppendLine(" '" & Replace(PI_HdStruct.START_YMD, "'", "''") & "', ")
            Call wSb.AppendLine(" '" & Replace(PI_HdStruct.HAIT_YMD, "'", "''") & "', ")
            Call wSb.AppendLine(" '" & Replace(PI_HdStruct.HAIT_TIME, "'", "''") & "', ")
            Call wSb.AppendLine(" '" & Replace(PI_HdStruct.TOKSK_CD, "'", "''") & "', ")
            ' The N prefix makes the literal Unicode, so text outside the database's code page
            ' survives in the column.
            Call wSb.AppendLine(" N'" & Replace(PI_HdStruct.TOKSK_NM1, "'", "''") & "', ")
            Call wSb.AppendLine(" N'" & Replace(PI_HdStruct.TOKSK_NM2, "'", "''") & "', ")
            Call wSb.AppendLine(" '" & Replace(PI_HdStruct.GENBA_CD, "'", "''") & "', ")
            Call wSb.AppendLine(" N'" & Replace(PI_HdStruct.GENBA_NM1, "'", "''") & "', ")
            Call wSb.AppendLine(" N'" & Replace(PI_HdStruct.GENBA_NM2, "'", "''") & "', ")
            Call wSb.AppendLine(" N'" & Replace(PI_HdStruct.POST_NO, "'", "''") & "', ")
            Call wSb.AppendLine(" N'" & Replace(PI_HdStruct.ADR1, "'", "''") & "', ")
            Call wSb.AppendLine(" N'" & Replace(PI_HdStruct.ADR2, "'", "''") & "', ")
            Call wSb.AppendLine(" N'" & Replace(PI_HdStruct.TELNO, "'", "''") & "', ")
            Call wSb.AppendLine(" N'" & Replace(PI_HdStruct.GOTANTOU, "'", "''") & "', ")
            Call wSb.AppendLine(" N'" & Replace(PI_HdStruct.TOKSK_TNO, "'", "''") & "', ")
            Call wSb.AppendLine(" " & PI_HdStruct.TAX_PROC_FL & ", ")
            Call wSb.AppendLine(" '" & Replace(PI_HdStruct.TAN_CD, "'", "''") & "', ")
            Call wSb.AppendLine(" '" & Replace(PI_HdStruct.BUKA_CD, "'", "''") & "', ")
            Call wSb.AppendLine(" '" & Replace(PI_HdStruct.JIGYOU_CD, "'", "''") & "', ")
            Call wSb.AppendLine(" N'" & Replace(PI_HdStruct.KENMEI, "'", "''") & "', ")
            Call wSb.AppendLine(" '" & Replace(PI_HdStruct.TEKI_CD, "'", "''") & "', ")
            Call wSb.AppendLine(" N'" & Replace(PI_HdStruct.TEKI_NM, "'", "''") & "', ")
            Call wSb.AppendLine(" N'" & Replace(PI_HdStruct.MEMO, "'", "''") & "', ")
            Call wSb.AppendLine(" " & PI_HdStruct.CHECK_FL & ", ")
            Call wSb.AppendLine(" " & PI_HdStruct.DENHA_FL & ", ")

            ' TOTAL_KIN covers lines not marked Del. It adds ZEIOFF + IKKATUZEI of the line and of
            ' its KihonLine for ordinary lines that are not DelChk and have LOSS_FL Taisyogai. It
            ' also adds ZEIOFF + IKKATUZEI of every tax line, regardless of DelChk or LOSS_FL.
            ' Example: line A of 1000 with a 500 companion, line B with another LOSS_FL of 300,
            ' and a tax line with IKKATUZEI 150 give 1000 + 500 + 150 = 1650.
            Dim wTOTAL_KIN As Decimal = 0
            ' LINE_CNT counts lines that are neither marked Del nor DelChk and that are either
            ' ordinary lines or have DENKU_CD '991'. In the example above A and B count, and a tax
            ' line with DENKU_CD '961' does not, giving 2.
            Dim wLINE_CNT As Integer = 0

            For ii As Integer = 0 To PI_HdStruct.Bd.Count - 1
                If PI_HdStruct.Bd(ii).KousinSiji <> enmKouSiji.Del Then

                    With PI_HdStruct.Bd(ii)
                        '消費税計算用グリッドからの削除チェックがはずれているか
                        'AND ロスフラグが非対象か
                        If .DelChk = False _
                                AndAlso .LOSS_FL = genmMitLossFl.Taisyogai AndAlso .LINE_NO < gunyTAX_LAST_LINE_NO Then

                            wTOTAL_KIN += .ZEIOFF + .IKKATUZEI + .KihonLine.ZEIOFF + .KihonLine.IKKATUZEI

                        End If

                        '消費税行の金額
                        If .LINE_NO >= gunyTAX_LAST_LINE_NO Then
                            ' Tax lines generated by SetBd_DenSotoLine carry their rate's
                            ' IKKATUZEI, which enters the total through this branch.
                            wTOTAL_KIN += ((.ZEIOFF + .IKKATUZEI))
                        End If

                        If .DelChk = False Then
                            If .DENKU_CD = "991" Then
                                wLINE_CNT += 1
                            ElseIf .LINE_NO < gunyTAX_LAST_LINE_NO Then
                                wLINE_CNT += 1
                            End If
                        End If
                    End With

                End If
            Next

            Call wSb.AppendLine(" " & wTOTAL_KIN & ", ")
            Call wSb.AppendLine(" " & wLINE_CNT & ", ")
            ' Fixed MNT_PG_ID, written by every write method in this class.
            Call wSb.AppendLine(" 'C30', ")
            Call wSb.AppendLine(" N'" & Replace(gstrTanmatuName, "'", "''") & "', ")
            Call wSb.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "', ")
            Call wSb.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "', ")
            Call wSb.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "', ")
            Call wSb.AppendLine(" '" & Replace(PI_HdStruct.INPMAN, "'", "''") & "', ")
            ' New rows start at version 0; the first Update_D01_MIT_HD stores 1.
            Call wSb.AppendLine(" " & 0 & " ")                          '新規なのでCNTER初期値セット
            Call wSb.AppendLine(") ")

            'SQL発行
            wResult = m_Com01.RunSql(wSb.ToString())

            '例外エラーの場合
            If wResult <> Com01Def.Com01Err.Ok Then

                ' PrKeyErr is reported separately, so the message can say that a row with the same
                ' key already exists for this MDATA_NO.
                If wResult = Com01Def.Com01Err.PrKeyErr Then
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。"
                    PO_ErrMsg &= vbCrLf & "(見積データヘッダ　データNo[" & PI_HdStruct.MDATA_NO & "])"

                ElseIf wResult = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。"
                    PO_ErrMsg &= vbCrLf & "(見積データヘッダ　データNo[" & PI_HdStruct.MDATA_NO & "])"

                Else
                    PO_ErrMsg = "見積データヘッダの追加に失敗しました。"
                    PO_ErrMsg &= vbCrLf & "(見積データヘッダ　データNo[" & PI_HdStruct.MDATA_NO & "])"

                End If
                Exit Function

            End If

            '処理正常時終了
            Insert_D01_MIT_HD = PUBCONST.RTN_OK

        Catch ex As Exception
            Dim wSF As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + wSF.GetMethod.ReflectedType.ToString + vbCrLf + wSF.GetMethod.Name
        End Try

    End Function

    Public Function Update_D01_MIT_HD(ByRef PI_HdStruct As gtypMitHd, _
                                      ByVal PI_MntYmd As String, _
                                      ByRef PO_ErrMsg As String) As Integer

        ' Rewrites every editable header column. KAISYA_CD and MDATA_NO appear only in the WHERE,
        ' so they cannot change. TOTAL_KIN and LINE_CNT are recomputed from Bd by the same rules
        ' as Insert_D01_MIT_HD, so the two loops must be changed together. No lock or version
        ' check happens here; UpdateOneDenpyo does that first.
        Const THIS_METHOD_NAME As String = "Update_D01_MIT_HD"
        Update_D01_MIT_HD = PUBCONST.RTN_ERR 'エラー値をデフォルトに

        Dim wResult As Com01Def.Com01Err
        Dim wEff As Integer
        Dim wSb As New StringBuilder

        Try
            PO_ErrMsg = ""

            wSb.Length = 0

            '20130807 Add
            Call wSb.AppendLine("UPDATE D01_MIT_HD SET ")

            '20130807 Add
            Call wSb.AppendLine(" MIT_NO = '" & Com06.Com06_ForSql(PI_HdStruct.MIT_NO.Trim.PadLeft(9), False) & "', ")
            Call wSb.AppendLine(" DEN_YMD = '" & Replace(PI_HdStruct.DEN_YMD, "'", "''") & "', ")
            Call wSb.AppendLine(" MIT_STATE = " & PI_HdStruct.MIT_STATE & ", ")
            Call wSb.AppendLine(" JYU_KAKUDO = N'" & Com06.Com06_ForSql(PI_HdStruct.JYU_KAKUDO, False) & "', ")
            Call wSb.AppendLine(" JYU_RELAY_FL = " & PI_HdStruct.JYU_RELAY_FL & ", ")
            Call wSb.AppendLine(" TORIHIKI_CD = '" & Replace(PI_HdStruct.TORIHIKI_CD, "'", "''") & "', ")
            Call wSb.AppendLine(" TORIHIKI_NM = N'" & Com06.Com06_ForSql(PI_HdStruct.TORIHIKI_NM, False) & "', ")
            Call wSb.AppendLine(" YUKOKIGEN_CD = '" & Replace(PI_HdStruct.YUKOKIGEN_CD, "'", "''") & "', ")
            Call wSb.AppendLine(" YUKOKIGEN_NM = N'" & Com06.Com06_ForSql(PI_HdStruct.YUKOKIGEN_NM, False) & "', ")
            Call wSb.AppendLine(" NOUNYUKIGEN_CD = '" & Replace(PI_HdStruct.NOUNYUKIGEN_CD, "'", "''") & "', ")
            Call wSb.AppendLine(" NOUNYUKIGEN_NM = N'" & Com06.Com06_ForSql(PI_HdStruct.NOUNYUKIGEN_NM, False) & "', ")
            Call wSb.AppendLine(" START_YMD = '" & Replace(PI_HdStruct.START_YMD, "'", "''") & "', ")
            Call wSb.AppendLine(" HAIT_YMD = '" & Replace(PI_HdStruct.HAIT_YMD, "'", "''") & "', ")
            Call wSb.AppendLine(" HAIT_TIME = '" & Replace(PI_HdStruct.HAIT_TIME, "'", "''") & "', ")
            Call wSb.AppendLine(" TOKSK_CD = '" & Replace(PI_HdStruct.TOKSK_CD, "'", "''") & "', ")
            Call wSb.AppendLine(" TOKSK_NM1 = N'" & Replace(PI_HdStruct.TOKSK_NM1, "'", "''") & "', ")
            Call wSb.AppendLine(" TOKSK_NM2 = N'" & Replace(PI_HdStruct.TOKSK_NM2, "'", "''") & "', ")
            Call wSb.AppendLine(" GENBA_CD = '" & Replace(PI_HdStruct.GENBA_CD, "'", "''") & "', ")
            Call wSb.AppendLine(" GENBA_NM1 = N'" & Replace(PI_HdStruct.GENBA_NM1, "'", "''") & "', ")
            Call wSb.AppendLine(" GENBA_NM2 = N'" & Replace(PI_HdStruct.GENBA_NM2, "'", "''") & "', ")
            Call wSb.AppendLine(" POST_NO = N'" & Replace(PI_HdStruct.POST_NO, "'", "''") & "', ")
            Call wSb.AppendLine(" ADR1 = N'" & Replace(PI_HdStruct.ADR1, "'", "''") & "', ")
            Call wSb.AppendLine(" ADR2 = N'" & Replace(PI_HdStruct.ADR2, "'", "''") & "', ")
            Call wSb.AppendLine(" TELNO = N'" & Replace(PI_HdStruct.TELNO, "'", "''") & "', ")
            Call wSb.AppendLine(" GOTANTOU = N'" & Replace(PI_HdStruct.GOTANTOU, "'", "''") & "', ")
            Call wSb.AppendLine(" TOKSK_TNO = N'" & Replace(PI_HdStruct.TOKSK_TNO, "'", "''") & "', ")
            Call wSb.AppendLine(" TAX_PROC_FL = " & PI_HdStruct.TAX_PROC_FL & ", ")
            Call wSb.AppendLine(" TAN_CD = '" & Replace(PI_HdStruct.TAN_CD, "'", "''") & "', ")
            Call wSb.AppendLine(" BUKA_CD = '" & Replace(PI_HdStruct.BUKA_CD, "'", "''") & "', ")
            Call wSb.AppendLine(" JIGYOU_CD = '" & Replace(PI_HdStruct.JIGYOU_CD, "'", "''") & "', ")
            Call wSb.AppendLine(" KENMEI = N'" & Replace(PI_HdStruct.KENMEI, "'", "''") & "', ")
            Call wSb.AppendLine(" TEKI_CD = '" & Replace(PI_HdStruct.TEKI_CD, "'", "''") & "', ")
            Call wSb.AppendLine(" TEKI_NM = N'" & Replace(PI_HdStruct.TEKI_NM, "'", "''") & "', ")
            Call wSb.AppendLine(" MEMO = N'" & Replace(PI_HdStruct.MEMO, "'", "''") & "', ")
            Call wSb.AppendLine(" CHECK_FL = " & PI_HdStruct.CHECK_FL & ", ")
            Call wSb.AppendLine(" DENHA_FL = " & PI_HdStruct.DENHA_FL & ", ")

            ' Same derivation as in Insert_D01_MIT_HD; see the worked example there.
            Dim wTOTAL_KIN As Decimal = 0
            Dim wLINE_CNT As Integer = 0

            For ii As Integer = 0 To PI_HdStruct.Bd.Count - 1
                If PI_HdStruct.Bd(ii).KousinSiji <> enmKouSiji.Del Then


                    With PI_HdStruct.Bd(ii)
                        '消費税計算用グリッドからの削除チェックがはずれているか
                        'AND ロスフラグが非対象か
                        If .DelChk = False _
                                AndAlso .LOSS_FL = genmMitLossFl.Taisyogai AndAlso .LINE_NO < gunyTAX_LAST_LINE_NO Then

                            wTOTAL_KIN += .ZEIOFF + .IKKATUZEI + .KihonLine.ZEIOFF + .KihonLine.IKKATUZEI

                        End If

                        '消費税行の金額
                        If .LINE_NO >= gunyTAX_LAST_LINE_NO Then
                            wTOTAL_KIN += ((.ZEIOFF + .IKKATUZEI))
                        End If

                        If .DelChk = False Then
                            If .DENKU_CD = "991" Then
                                wLINE_CNT += 1
                            ElseIf .LINE_NO < gunyTAX_LAST_LINE_NO Then
                                wLINE_CNT += 1
                            End If
                        End If
                    End With

                End If
            Next

            Call wSb.AppendLine(" TOTAL_KIN = " & wTOTAL_KIN & ", ")
            Call wSb.AppendLine(" LINE_CNT = " & wLINE_CNT & ", ")
            Call wSb.AppendLine(" MNT_PG_ID = 'C30', ")
            Call wSb.AppendLine(" MNT_PC_NM = N'" & Replace(gstrTanmatuName, "'", "''") & "', ")
            Call wSb.AppendLine(" MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', ")
            Call wSb.AppendLine(" CHG_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', ")
            Call wSb.AppendLine(" INPMAN = '" & Replace(PI_HdStruct.INPMAN, "'", "''") & "', ")
            ' CNTER is raised in the caller's struct before the SQL runs and written as that value
            ' rather than as CNTER + 1. Example: read 3, lock confirmed 3, so the struct and the
            ' row both become 4 and the caller can update again without rereading. UpdateOneDenpyo
            ' restores 3 if any later step fails.
            PI_HdStruct.CNTER += 1
            Call wSb.AppendLine(" CNTER = " & PI_HdStruct.CNTER & " ")
            Call wSb.AppendLine("WHERE ")
            Call wSb.AppendLine(" MDATA_NO = " & PI_HdStruct.MDATA_NO & " AND ")
            Call wSb.AppendLine(" KAISYA_CD = '" & Replace(PI_HdStruct.KAISYA_CD, "'", "''") & "' ")

            'SQL発行
            wResult = m_Com01.RunSql(wSb.ToString, wEff)

            '例外エラーの場合
            If wResult <> Com01Def.Com01Err.Ok Then
                ' LockErr gets its own message; every other failure gets the generic one.
                If wResult = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg &= vbCrLf & "(見積データヘッダ　データNo[" & PI_HdStruct.MDATA_NO & "])"
                    Exit Function
                Else
                    PO_ErrMsg = "見積データヘッダの更新に失敗しました。"
                    PO_ErrMsg &= vbCrLf & "(見積データヘッダ　データNo[" & PI_HdStruct.MDATA_NO & "])"
                    Exit Function
                End If
            End If

            ' No error but no row touched means the header no longer exists, and this is treated
            ' as a failure.
            If wEff = 0 Then
                PO_ErrMsg = "更新データがありませんでした。"
                PO_ErrMsg &= vbCrLf & "(見積データヘッダ　データNo[" & PI_HdStruct.MDATA_NO & "])"
                Exit Function
            End If

            '処理正常時終了
            Update_D01_MIT_HD = PUBCONST.RTN_OK

        Catch ex As Exception
            Dim wSF As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + wSF.GetMethod.ReflectedType.ToString + vbCrLf + wSF.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 見積データヘッダーを削除
    ''' </summary>
    ''' <param name="PI_KaisyaCd"></param>
    ''' <param name="PI_MDataNo"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns>0:OK 0以外:NG</returns>
    ''' <remarks></remarks>
    Public Function Delete_D01_MIT_HD(ByVal PI_KaisyaCd As String, _
                                      ByVal PI_MDataNo As Integer, _
                                      ByRef PO_ErrMsg As String) As Integer

        ' Deletes the header row of one MDATA_NO. The number of rows affected is not checked, so a
        ' missing header still returns RTN_OK. Body rows are left to Delete_D02_MIT_BD.
        Const THIS_METHOD_NAME As String = "Delete_D01_MIT_HD"
        Delete_D01_MIT_HD = PUBCONST.RTN_ERR 'エラー値をデフォルトに

        Try
            PO_ErrMsg = ""

            '更新用SQL
            Dim wResult As Com01Def.Com01Err
            Dim wSql As String = ""

            wSql = ""
            wSql &= "DELETE FROM D01_MIT_HD "

            wSql &= "WHERE "
            wSql &= " MDATA_NO = " & PI_MDataNo & " AND "
            wSql &= " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            'SQL発行
            wResult = m_Com01.RunSql(wSql)

            '例外エラーの場合
            If wResult <> Com01Def.Com01Err.Ok Then
                If wResult = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg &= vbCrLf & "(見積データヘッダ　データNo[" & PI_MDataNo & "])"
                    Exit Function
                Else
                    PO_ErrMsg = "見積データヘッダの更新に失敗しました。"
                    PO_ErrMsg &= vbCrLf & "(見積データヘッダ　データNo[" & PI_MDataNo & "])"
                    Exit Function
                End If
            End If

            '処理正常時終了
            Delete_D01_MIT_HD = PUBCONST.RTN_OK

        Catch ex As Exception
            Dim wSF As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + wSF.GetMethod.ReflectedType.ToString + vbCrLf + wSF.GetMethod.Name
        End Try

    End Function

#End Region

#Region "見積データボディ"
    Public Function Insert_D02_MIT_BD_NrmLine(ByVal PI_KaisyaCd As String, _
                                              ByVal PI_MDataNo As Integer, _
                                              ByVal PI_MitNo As String, _
                                              ByRef PI_BdStruct As gtypMitBd, _
                                              ByVal PI_MntYmd As String, _
                                              ByRef PO_ErrMsg As String) As Integer

        ' Inserts the normal row (GYO_SYU_FL NormalLine) of one line under the given header keys.
        ' Only D02 columns are stored; the names and Hin_ values in the struct are not. CNTER
        ' starts at 0 and all the audit dates take PI_MntYmd.
        Const THIS_METHOD_NAME As String = "Insert_D02_MIT_BD_NrmLine"
        Insert_D02_MIT_BD_NrmLine = PUBCONST.RTN_ERR 'エラー値をデフォルトに

        Dim wResult As Com01Def.Com01Err
        Dim wSb As New StringBuilder '20130807 Modi

        Try
            PO_ErrMsg = ""

            wSb.Length = 0

            '20130807 Add
            Call wSb.AppendLine("INSERT INTO D02_MIT_BD (")

            '20130807 Add
            Call wSb.AppendLine(" KAISYA_CD, ")
            Call wSb.AppendLine(" MDATA_NO, ")
            Call wSb.AppendLine(" MIT_NO, ")
            Call wSb.AppendLine(" MMEI_SEQ, ")
            Call wSb.AppendLine(" LINE_NO, ")
            Call wSb.AppendLine(" GYO_SYU_FL, ")
            Call wSb.AppendLine(" DENKU_CD, ")
            Call wSb.AppendLine(" LOSS_FL, ")
            Call wSb.AppendLine(" JYU_SUMI_FL, ")
            Call wSb.AppendLine(" SOUKO_CD, ")
            Call wSb.AppendLine(" HIN_CD, ")
            Call wSb.AppendLine(" HIN_NM1, ")
            Call wSb.AppendLine(" KIKAKU, ")
            Call wSb.AppendLine(" HIN_SYU_CD, ")
            Call wSb.AppendLine(" KAZEI_CD, ")
            Call wSb.AppendLine(" ZEIRIT, ")
            Call wSb.AppendLine(" SUR, ")
            Call wSb.AppendLine(" TANI_NM, ")
            Call wSb.AppendLine(" TANKA, ")
            Call wSb.AppendLine(" KIN, ")
            Call wSb.AppendLine(" ZEIOFF, ")
            Call wSb.AppendLine(" ZEI, ")
            Call wSb.AppendLine(" IKKATUZEI, ")
            Call wSb.AppendLine(" GENTANKA, ")
            Call wSb.AppendLine(" GENKA, ")
            Call wSb.AppendLine(" HAIT_KBN, ")
            Call wSb.AppendLine(" HENK_KBN, ")
            Call wSb.AppendLine(" HENK_YMD, ")
            Call wSb.AppendLine(" TUKISU, ")
            Call wSb.AppendLine(" NISSU, ")
            Call wSb.AppendLine(" HOSYO_NISSU, ")
            Call wSb.AppendLine(" BIKOU, ")
            Call wSb.AppendLine(" SIRSK_CD, ")
            Call wSb.AppendLine(" CHECK_MK, ")
            Call wSb.AppendLine(" MNT_PG_ID, ")
            Call wSb.AppendLine(" MNT_PC_NM, ")
            Call wSb.AppendLine(" TRK_YMD, ")
            Call wSb.AppendLine(" MNT_YMD, ")
            Call wSb.AppendLine(" CHG_YMD, ")
            Call wSb.AppendLine(" INPMAN, ")
            Call wSb.AppendLine(" CNTER ")

            '20130807 Modi
            Call wSb.AppendLine(") VALUES (")
            Call wSb.AppendLine(" '" & Replace(PI_KaisyaCd, "'", "''") & "', ")
            Call wSb.AppendLine(" " & PI_MDataNo & ", ")
            ' The header's MIT_NO is repeated on every body row, in the same padded form.
            Call wSb.AppendLine(" '" & Replace(PI_MitNo.Trim.PadLeft(9), "'", "''") & "', ")
            ' MMEI_SEQ must already be set; SetBdList_DenpyoZei numbers lines that still have 0.
            Call wSb.AppendLine(" " & PI_BdStruct.MMEI_SEQ & ", ")
            Call wSb.AppendLine(" " & PI_BdStruct.LINE_NO & ", ")
            Call wSb.AppendLine(" " & genmGyoSyuFl.NormalLine & ", ")
            Call wSb.AppendLine(" '" & Replace(PI_BdStruct.DENKU_CD, "'", "''") & "', ")
            Call wSb.AppendLine(" " & PI_BdStruct.LOSS_FL & ", ")
            Call wSb.AppendLine(" " & PI_BdStruct.JYU_SUMI_FL & ", ")
            Call wSb.AppendLine(" '" & Replace(PI_BdStruct.SOUKO_CD, "'", "''") & "', ")
            Call wSb.AppendLine(" '" & Replace(PI_BdStruct.HIN_CD, "'", "''") & "', ")
            Call wSb.AppendLine(" N'" & Replace(PI_BdStruct.HIN_NM1, "'", "''") & "', ")
            Call wSb.AppendLine(" N'" & Replace(PI_BdStruct.KIKAKU, "'", "''") & "', ")
            Call wSb.AppendLine(" '" & Replace(PI_BdStruct.HIN_SYU_CD, "'", "''") & "', ")
            Call wSb.AppendLine(" '" & Replace(PI_BdStruct.KAZEI_CD, "'", "''") & "', ")
            Call wSb.AppendLine(" " & PI_BdStruct.ZEIRIT & ", ")
            Call wSb.AppendLine(" " & PI_BdStruct.SUR & ", ")
            Call wSb.AppendLine(" N'" & Replace(PI_BdStruct.TANI_NM, "'", "''") & "', ")
            Call wSb.AppendLine(" " & PI_BdStruct.TANKA & ", ")
            Call wSb.AppendLine(" " & PI_BdStruct.KIN & ", ")
            Call wSb.AppendLine(" " & PI_BdStruct.ZEIOFF & ", ")
            Call wSb.AppendLine(" " & PI_BdStruct.ZEI & ", ")
            Call wSb.AppendLine(" " & PI_BdStruct.IKKATUZEI & ", ")
            Call wSb.AppendLine(" " & PI_BdStruct.GENTANKA & ", ")
            Call wSb.AppendLine(" " & PI_BdStruct.GENKA & ", ")
            Call wSb.AppendLine(" '" & Replace(PI_BdStruct.HAIT_KBN, "'", "''") & "', ")
            Call wSb.AppendLine(" '" & Replace(PI_BdStruct.HENK_KBN, "'", "''") & "', ")
            Call wSb.AppendLine(" '" & Replace(PI_BdStruct.HENK_YMD, "'", "''") & "', ")
            Call wSb.AppendLine(" " & PI_BdStruct.TUKISU & ", ")
            Call wSb.AppendLine(" " & PI_BdStruct.NISSU & ", ")
            Call wSb.AppendLine(" " & PI_BdStruct.HOSYO_NISSU & ", ")
            Call wSb.AppendLine(" N'" & Replace(PI_BdStruct.BIKOU, "'", "''") & "', ")
            Call wSb.AppendLine(" '" & Replace(PI_BdStruct.SIRSK_CD, "'", "''") & "', ")
            Call wSb.AppendLine(" " & PI_BdStruct.CHECK_MK & ", ")
            Call wSb.AppendLine(" 'C30', ")
            Call wSb.AppendLine(" N'" & Replace(gstrTanmatuName, "'", "''") & "', ")
            Call wSb.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "', ")
            Call wSb.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "', ")
            Call wSb.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "', ")
            ' INPMAN comes from the line, not from the header.
            Call wSb.AppendLine(" '" & Replace(PI_BdStruct.INPMAN, "'", "''") & "', ")
            Call wSb.AppendLine(" " & 0 & " ")                          '新規なのでCNTER初期値セット
            Call wSb.AppendLine(") ")

            'SQL発行
            wResult = m_Com01.RunSql(wSb.ToString())

            '例外エラーの場合
            If wResult <> Com01Def.Com01Err.Ok Then

                ' The messages name MDATA_NO, MMEI_SEQ and the flag, so the row involved can be
                ' found.
                If wResult = Com01Def.Com01Err.PrKeyErr Then
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。"
                    PO_ErrMsg &= vbCrLf & "(見積データボディ　データNo[" & PI_MDataNo & "]　明細SEQ[" & PI_BdStruct.MMEI_SEQ & "]　行種類フラグ[" & genmGyoSyuFl.NormalLine & "])"

                ElseIf wResult = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。"
                    PO_ErrMsg &= vbCrLf & "(見積データボディ　データNo[" & PI_MDataNo & "]　明細SEQ[" & PI_BdStruct.MMEI_SEQ & "]　行種類フラグ[" & genmGyoSyuFl.NormalLine & "])"

                Else
                    PO_ErrMsg = "見積データボディの追加に失敗しました。"
                    PO_ErrMsg &= vbCrLf & "(見積データボディ　データNo[" & PI_MDataNo & "]　明細SEQ[" & PI_BdStruct.MMEI_SEQ & "]　行種類フラグ[" & genmGyoSyuFl.NormalLine & "])"

                End If
                Exit Function

            End If

            '処理正常時終了
            Insert_D02_MIT_BD_NrmLine = PUBCONST.RTN_OK

        Catch ex As Exception
            Dim wSF As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + wSF.GetMethod.ReflectedType.ToString + vbCrLf + wSF.GetMethod.Name
        End Try

    End Function

    Public Function Insert_D02_MIT_BD_SubLine(ByVal PI_KaisyaCd As String, _
                                              ByVal PI_MDataNo As Integer, _
                                              ByVal PI_MitNo As String, _
                                              ByRef PI_BdStruct As gtypMitBd, _
                                              ByVal PI_GyoSyuFl As genmGyoSyuFl, _
                                              ByRef PI_Bd2Struct As gtypMitBd2, _
                                              ByVal PI_MntYmd As String, _
                                              ByRef PO_ErrMsg As String) As Integer

        ' Inserts a line's companion row. It shares MMEI_SEQ, LINE_NO, DENKU_CD, SUR, TANI_NM and
        ' the date and note columns with the parent line, and takes the tax code, rate, price and
        ' amounts from PI_Bd2Struct. SOUKO_CD and KIKAKU are written as ''. HIN_NM1 and HIN_SYU_CD
        ' get fixed values for the KihonLine flag, which every caller in this class passes.
        Const THIS_METHOD_NAME As String = "Insert_D02_MIT_BD_SubLine"
        Insert_D02_MIT_BD_SubLine = PUBCONST.RTN_ERR 'エラー値をデフォルトに

        Dim wResult As Com01Def.Com01Err
        Dim wSb As New StringBuilder '20130807 Modi

        Try
            PO_ErrMsg = ""

            wSb.Length = 0

            '20130807 Add
            Call wSb.AppendLine("INSERT INTO D02_MIT_BD (")

            '20130807 Add
            Call wSb.AppendLine(" KAISYA_CD, ")
            Call wSb.AppendLine(" MDATA_NO, ")
            Call wSb.AppendLine(" MIT_NO, ")
            Call wSb.AppendLine(" MMEI_SEQ, ")
            Call wSb.AppendLine(" LINE_NO, ")
            Call wSb.AppendLine(" GYO_SYU_FL, ")
            Call wSb.AppendLine(" DENKU_CD, ")
            Call wSb.AppendLine(" LOSS_FL, ")
            Call wSb.AppendLine(" JYU_SUMI_FL, ")
            Call wSb.AppendLine(" SOUKO_CD, ")
            Call wSb.AppendLine(" HIN_CD, ")
            Call wSb.AppendLine(" HIN_NM1, ")
            Call wSb.AppendLine(" KIKAKU, ")
            Call wSb.AppendLine(" HIN_SYU_CD, ")
            Call wSb.AppendLine(" KAZEI_CD, ")
            Call wSb.AppendLine(" ZEIRIT, ")
            Call wSb.AppendLine(" SUR, ")
            Call wSb.AppendLine(" TANI_NM, ")
            Call wSb.AppendLine(" TANKA, ")
            Call wSb.AppendLine(" KIN, ")
            Call wSb.AppendLine(" ZEIOFF, ")
            Call wSb.AppendLine(" ZEI, ")
            Call wSb.AppendLine(" IKKATUZEI, ")
            Call wSb.AppendLine(" GENTANKA, ")
            Call wSb.AppendLine(" GENKA, ")
            Call wSb.AppendLine(" HAIT_KBN, ")
            Call wSb.AppendLine(" HENK_KBN, ")
            Call wSb.AppendLine(" HENK_YMD, ")
            Call wSb.AppendLine(" TUKISU, ")
            Call wSb.AppendLine(" NISSU, ")
            Call wSb.AppendLine(" HOSYO_NISSU, ")
            Call wSb.AppendLine(" BIKOU, ")
            Call wSb.AppendLine(" SIRSK_CD, ")
            Call wSb.AppendLine(" CHECK_MK, ")
            Call wSb.AppendLine(" MNT_PG_ID, ")
            Call wSb.AppendLine(" MNT_PC_NM, ")
            Call wSb.AppendLine(" TRK_YMD, ")
            Call wSb.AppendLine(" MNT_YMD, ")
            Call wSb.AppendLine(" CHG_YMD, ")
            Call wSb.AppendLine(" INPMAN, ")
            Call wSb.AppendLine(" CNTER ")

            '20130807 Modi
            Call wSb.AppendLine(") VALUES (")
            Call wSb.AppendLine(" '" & Replace(PI_KaisyaCd, "'", "''") & "', ")
            Call wSb.AppendLine(" " & PI_MDataNo & ", ")
            Call wSb.AppendLine(" '" & Replace(PI_MitNo.Trim.PadLeft(9), "'", "''") & "', ")
            Call wSb.AppendLine(" " & PI_BdStruct.MMEI_SEQ & ", ")
            Call wSb.AppendLine(" " & PI_BdStruct.LINE_NO & ", ")
            Call wSb.AppendLine(" " & PI_GyoSyuFl & ", ")
            Call wSb.AppendLine(" '" & Replace(PI_BdStruct.DENKU_CD, "'", "''") & "', ")
            Call wSb.AppendLine(" " & PI_BdStruct.LOSS_FL & ", ")
            Call wSb.AppendLine(" " & PI_BdStruct.JYU_SUMI_FL & ", ")
            Call wSb.AppendLine(" '', ")
            Call wSb.AppendLine(" '" & Replace(PI_BdStruct.HIN_CD, "'", "''") & "', ")
            ' The column list always names HIN_NM1 and HIN_SYU_CD, but these values are appended
            ' only for KihonLine. The flag passed must therefore be KihonLine for the number of
            ' values to match the number of columns.
            If PI_GyoSyuFl = genmGyoSyuFl.KihonLine Then
                Call wSb.AppendLine(" N'基本料', ")
            End If
            Call wSb.AppendLine(" '', ")
            If PI_GyoSyuFl = genmGyoSyuFl.KihonLine Then
                Call wSb.AppendLine(" '061', ")
            End If
            Call wSb.AppendLine(" '" & Replace(PI_Bd2Struct.KAZEI_CD, "'", "''") & "', ")
            Call wSb.AppendLine(" " & PI_Bd2Struct.ZEIRIT & ", ")
            ' Quantity and unit come from the parent line, so the companion stored by this method
            ' matches its normal row on these.
            Call wSb.AppendLine(" " & PI_BdStruct.SUR & ", ")
            Call wSb.AppendLine(" N'" & Replace(PI_BdStruct.TANI_NM, "'", "''") & "', ")
            Call wSb.AppendLine(" " & PI_Bd2Struct.TANKA & ", ")
            Call wSb.AppendLine(" " & PI_Bd2Struct.KIN & ", ")
            Call wSb.AppendLine(" " & PI_Bd2Struct.ZEIOFF & ", ")
            Call wSb.AppendLine(" " & PI_Bd2Struct.ZEI & ", ")
            Call wSb.AppendLine(" " & PI_Bd2Struct.IKKATUZEI & ", ")
            Call wSb.AppendLine(" " & PI_Bd2Struct.GENTANKA & ", ")
            Call wSb.AppendLine(" " & PI_Bd2Struct.GENKA & ", ")
            Call wSb.AppendLine(" '" & Replace(PI_BdStruct.HAIT_KBN, "'", "''") & "', ")
            Call wSb.AppendLine(" '" & Replace(PI_BdStruct.HENK_KBN, "'", "''") & "', ")
            Call wSb.AppendLine(" '" & Replace(PI_BdStruct.HENK_YMD, "'", "''") & "', ")
            Call wSb.AppendLine(" " & PI_BdStruct.TUKISU & ", ")
            Call wSb.AppendLine(" " & PI_BdStruct.NISSU & ", ")
            Call wSb.AppendLine(" " & PI_BdStruct.HOSYO_NISSU & ", ")
            Call wSb.AppendLine(" N'" & Replace(PI_BdStruct.BIKOU, "'", "''") & "', ")
            Call wSb.AppendLine(" '" & Replace(PI_BdStruct.SIRSK_CD, "'", "''") & "', ")
            Call wSb.AppendLine(" " & PI_BdStruct.CHECK_MK & ", ")
            Call wSb.AppendLine(" 'C30', ")
            Call wSb.AppendLine(" N'" & Replace(gstrTanmatuName, "'", "''") & "', ")
            Call wSb.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "', ")
            Call wSb.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "', ")
            Call wSb.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "', ")
            Call wSb.AppendLine(" '" & Replace(PI_BdStruct.INPMAN, "'", "''") & "', ")
            Call wSb.AppendLine(" " & 0 & " ")                          '新規なのでCNTER初期値セット
            Call wSb.AppendLine(") ")

            'SQL発行
            wResult = m_Com01.RunSql(wSb.ToString())

            '例外エラーの場合
            If wResult <> Com01Def.Com01Err.Ok Then

                If wResult = Com01Def.Com01Err.PrKeyErr Then
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。"
                    PO_ErrMsg &= vbCrLf & "(見積データボディ　データNo[" & PI_MDataNo & "]　明細SEQ[" & PI_BdStruct.MMEI_SEQ & "]　行種類フラグ[" & PI_GyoSyuFl & "])"

                ElseIf wResult = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。"
                    PO_ErrMsg &= vbCrLf & "(見積データボディ　データNo[" & PI_MDataNo & "]　明細SEQ[" & PI_BdStruct.MMEI_SEQ & "]　行種類フラグ[" & PI_GyoSyuFl & "])"

                Else
                    PO_ErrMsg = "見積データボディの追加に失敗しました。"
                    PO_ErrMsg &= vbCrLf & "(見積データボディ　データNo[" & PI_MDataNo & "]　明細SEQ[" & PI_BdStruct.MMEI_SEQ & "]　行種類フラグ[" & PI_GyoSyuFl & "])"

                End If
                Exit Function

            End If

            '処理正常時終了
            Insert_D02_MIT_BD_SubLine = PUBCONST.RTN_OK

        Catch ex As Exception
            Dim wSF As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + wSF.GetMethod.ReflectedType.ToString + vbCrLf + wSF.GetMethod.Name
        End Try

    End Function

    Public Function Update_D02_MIT_BD_NrmLine(ByVal PI_KaisyaCd As String, _
                                              ByVal PI_MDataNo As Integer, _
                                              ByVal PI_MitNo As String, _
                                              ByRef PI_BdStruct As gtypMitBd, _
                                              ByVal PI_MntYmd As String, _
                                              ByRef PO_ErrMsg As String) As Integer

        ' Rewrites the normal row of one line, addressed by MDATA_NO, MMEI_SEQ, the NormalLine
        ' flag and KAISYA_CD, so MMEI_SEQ itself cannot change here. The version is raised in SQL
        ' with CNTER + 1 and is not compared; the only version check on this path is the header's,
        ' in UpdateOneDenpyo.
        Const THIS_METHOD_NAME As String = "Update_D02_MIT_BD_NrmLine"
        Update_D02_MIT_BD_NrmLine = PUBCONST.RTN_ERR 'エラー値をデフォルトに

        Dim wResult As Com01Def.Com01Err
        Dim wSb As New StringBuilder '20130807 Modi
        Dim wEff As Integer

        Try
            PO_ErrMsg = ""

            wSb.Length = 0

            '20130807 Add
            Call wSb.AppendLine("UPDATE D02_MIT_BD SET ")

            '20130807 Add
            Call wSb.AppendLine(" MIT_NO = '" & Replace(PI_MitNo.Trim.PadLeft(9), "'", "''") & "', ")
            Call wSb.AppendLine(" LINE_NO = " & PI_BdStruct.LINE_NO & ", ")
            Call wSb.AppendLine(" DENKU_CD = '" & Replace(PI_BdStruct.DENKU_CD, "'", "''") & "', ")
            Call wSb.AppendLine(" LOSS_FL = " & PI_BdStruct.LOSS_FL & ", ")
            Call wSb.AppendLine(" JYU_SUMI_FL = " & PI_BdStruct.JYU_SUMI_FL & ", ")
            Call wSb.AppendLine(" SOUKO_CD = '" & Replace(PI_BdStruct.SOUKO_CD, "'", "''") & "', ")
            Call wSb.AppendLine(" HIN_CD = '" & Replace(PI_BdStruct.HIN_CD, "'", "''") & "', ")
            Call wSb.AppendLine(" HIN_NM1 = N'" & Replace(PI_BdStruct.HIN_NM1, "'", "''") & "', ")
            Call wSb.AppendLine(" KIKAKU = N'" & Replace(PI_BdStruct.KIKAKU, "'", "''") & "', ")
            Call wSb.AppendLine(" HIN_SYU_CD = '" & Replace(PI_BdStruct.HIN_SYU_CD, "'", "''") & "', ")
            Call wSb.AppendLine(" KAZEI_CD = '" & Replace(PI_BdStruct.KAZEI_CD, "'", "''") & "', ")
            Call wSb.AppendLine(" ZEIRIT = " & PI_BdStruct.ZEIRIT & ", ")
            Call wSb.AppendLine(" SUR = " & PI_BdStruct.SUR & ", ")
            Call wSb.AppendLine(" TANI_NM = N'" & Replace(PI_BdStruct.TANI_NM, "'", "''") & "', ")
            Call wSb.AppendLine(" TANKA = " & PI_BdStruct.TANKA & ", ")
            Call wSb.AppendLine(" KIN = " & PI_BdStruct.KIN & ", ")
            Call wSb.AppendLine(" ZEIOFF = " & PI_BdStruct.ZEIOFF & ", ")
            Call wSb.AppendLine(" ZEI = " & PI_BdStruct.ZEI & ", ")
            Call wSb.AppendLine(" IKKATUZEI = " & PI_BdStruct.IKKATUZEI & ", ")
            Call wSb.AppendLine(" GENTANKA = " & PI_BdStruct.GENTANKA & ", ")
            Call wSb.AppendLine(" GENKA = " & PI_BdStruct.GENKA & ", ")
            Call wSb.AppendLine(" HAIT_KBN = '" & Replace(PI_BdStruct.HAIT_KBN, "'", "''") & "', ")
            Call wSb.AppendLine(" HENK_KBN = '" & Replace(PI_BdStruct.HENK_KBN, "'", "''") & "', ")
            Call wSb.AppendLine(" HENK_YMD = '" & Replace(PI_BdStruct.HENK_YMD, "'", "''") & "', ")
            Call wSb.AppendLine(" TUKISU = " & PI_BdStruct.TUKISU & ", ")
            Call wSb.AppendLine(" NISSU = " & PI_BdStruct.NISSU & ", ")
            Call wSb.AppendLine(" HOSYO_NISSU = " & PI_BdStruct.HOSYO_NISSU & ", ")
            Call wSb.AppendLine(" BIKOU = N'" & Replace(PI_BdStruct.BIKOU, "'", "''") & "', ")
            Call wSb.AppendLine(" SIRSK_CD = '" & Replace(PI_BdStruct.SIRSK_CD, "'", "''") & "', ")
            Call wSb.AppendLine(" CHECK_MK = " & PI_BdStruct.CHECK_MK & ", ")
            Call wSb.AppendLine(" MNT_PG_ID = 'C30', ")
            Call wSb.AppendLine(" MNT_PC_NM = N'" & Replace(gstrTanmatuName, "'", "''") & "', ")
            Call wSb.AppendLine(" MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', ")
            Call wSb.AppendLine(" CHG_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', ")
            Call wSb.AppendLine(" INPMAN = '" & Replace(PI_BdStruct.INPMAN, "'", "''") & "', ")
            ' The struct's CNTER is not raised, so after success it is one behind the stored value
            ' until the header is read again.
            Call wSb.AppendLine(" CNTER = (CNTER + 1) ")
            Call wSb.AppendLine("WHERE ")
            Call wSb.AppendLine(" MDATA_NO = " & PI_MDataNo & " AND ")
            Call wSb.AppendLine(" MMEI_SEQ = " & PI_BdStruct.MMEI_SEQ & " AND ")
            Call wSb.AppendLine(" GYO_SYU_FL = " & genmGyoSyuFl.NormalLine & " AND ")
            Call wSb.AppendLine(" KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")

            'SQL発行
            wResult = m_Com01.RunSql(wSb.ToString, wEff)

            '例外エラーの場合
            If wResult <> Com01Def.Com01Err.Ok Then

                If wResult = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg &= vbCrLf & "(見積データボディ　データNo[" & PI_MDataNo & "]　明細SEQ[" & PI_BdStruct.MMEI_SEQ & "]　行種類フラグ[" & genmGyoSyuFl.NormalLine & "])"

                Else
                    PO_ErrMsg = "見積データボディの更新に失敗しました。"
                    PO_ErrMsg &= vbCrLf & "(見積データボディ　データNo[" & PI_MDataNo & "]　明細SEQ[" & PI_BdStruct.MMEI_SEQ & "]　行種類フラグ[" & genmGyoSyuFl.NormalLine & "])"
                End If
                Exit Function

            End If

            ' Zero rows affected means no normal row exists for this MMEI_SEQ, for instance when a
            ' line marked Upd was never inserted. It is treated as a failure, so the caller stops.
            If wEff = 0 Then
                PO_ErrMsg = "更新データがありませんでした。"
                PO_ErrMsg &= vbCrLf & "(見積データボディ　データNo[" & PI_MDataNo & "]　明細SEQ[" & PI_BdStruct.MMEI_SEQ & "]　行種類フラグ[" & genmGyoSyuFl.NormalLine & "])"
                Exit Function
            End If
            '処理正常時終了
            Update_D02_MIT_BD_NrmLine = PUBCONST.RTN_OK

        Catch ex As Exception
            Dim wSF As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + wSF.GetMethod.ReflectedType.ToString + vbCrLf + wSF.GetMethod.Name
        End Try

    End Function

    Public Function Update_D02_MIT_BD_SubLine(ByVal PI_KaisyaCd As String, _
                                              ByVal PI_MDataNo As Integer, _
                                              ByVal PI_MitNo As String, _
                                              ByRef PI_BdStruct As gtypMitBd, _
                                              ByVal PI_GyoSyuFl As genmGyoSyuFl, _
                                              ByRef PI_Bd2Struct As gtypMitBd2, _
                                              ByVal PI_MntYmd As String, _
                                              ByRef PO_ErrMsg As String) As Integer

        ' Same as Update_D02_MIT_BD_NrmLine, but for the companion row chosen by PI_GyoSyuFl, with
        ' column values taken as in Insert_D02_MIT_BD_SubLine.
        Const THIS_METHOD_NAME As String = "Update_D02_MIT_BD_SubLine"
        Update_D02_MIT_BD_SubLine = PUBCONST.RTN_ERR 'エラー値をデフォルトに

        Dim wResult As Com01Def.Com01Err
        Dim wSb As New StringBuilder '20130807 Modi
        Dim wEff As Integer

        Try
            PO_ErrMsg = ""

            wSb.Length = 0

            '20130807 Add
            Call wSb.AppendLine("UPDATE D02_MIT_BD SET ")

            '20130807 Add
            Call wSb.AppendLine(" MIT_NO = '" & Replace(PI_MitNo.Trim.PadLeft(9), "'", "''") & "', ")
            Call wSb.AppendLine(" LINE_NO = " & PI_BdStruct.LINE_NO & ", ")
            Call wSb.AppendLine(" DENKU_CD = '" & Replace(PI_BdStruct.DENKU_CD, "'", "''") & "', ")
            Call wSb.AppendLine(" LOSS_FL = " & PI_BdStruct.LOSS_FL & ", ")
            Call wSb.AppendLine(" JYU_SUMI_FL = " & PI_BdStruct.JYU_SUMI_FL & ", ")
            Call wSb.AppendLine(" SOUKO_CD = '', ")
            Call wSb.AppendLine(" HIN_CD = N'" & Replace(PI_BdStruct.HIN_CD, "'", "''") & "', ")
            ' In an UPDATE, leaving out the KihonLine-only assignments for another flag still
            ' gives a valid statement; those columns simply keep their stored values.
            If PI_GyoSyuFl = genmGyoSyuFl.KihonLine Then
                Call wSb.AppendLine(" HIN_NM1 = '基本料', ")
            End If
            Call wSb.AppendLine(" KIKAKU = '', ")
            If PI_GyoSyuFl = genmGyoSyuFl.KihonLine Then
                Call wSb.AppendLine(" HIN_SYU_CD = '061', ")
            End If
            Call wSb.AppendLine(" KAZEI_CD = '" & Replace(PI_Bd2Struct.KAZEI_CD, "'", "''") & "', ")
            Call wSb.AppendLine(" ZEIRIT = " & PI_Bd2Struct.ZEIRIT & ", ")
            Call wSb.AppendLine(" SUR = " & PI_BdStruct.SUR & ", ")
            Call wSb.AppendLine(" TANI_NM = N'" & Replace(PI_BdStruct.TANI_NM, "'", "''") & "', ")
            Call wSb.AppendLine(" TANKA = " & PI_Bd2Struct.TANKA & ", ")
            Call wSb.AppendLine(" KIN = " & PI_Bd2Struct.KIN & ", ")
            Call wSb.AppendLine(" ZEIOFF = " & PI_Bd2Struct.ZEIOFF & ", ")
            Call wSb.AppendLine(" ZEI = " & PI_Bd2Struct.ZEI & ", ")
            Call wSb.AppendLine(" IKKATUZEI = " & PI_Bd2Struct.IKKATUZEI & ", ")
            Call wSb.AppendLine(" GENTANKA = " & PI_Bd2Struct.GENTANKA & ", ")
            Call wSb.AppendLine(" GENKA = " & PI_Bd2Struct.GENKA & ", ")
            Call wSb.AppendLine(" HAIT_KBN = '" & Replace(PI_BdStruct.HAIT_KBN, "'", "''") & "', ")
            Call wSb.AppendLine(" HENK_KBN = '" & Replace(PI_BdStruct.HENK_KBN, "'", "''") & "', ")
            Call wSb.AppendLine(" HENK_YMD = '" & Replace(PI_BdStruct.HENK_YMD, "'", "''") & "', ")
            Call wSb.AppendLine(" TUKISU = " & PI_BdStruct.TUKISU & ", ")
            Call wSb.AppendLine(" NISSU = " & PI_BdStruct.NISSU & ", ")
            Call wSb.AppendLine(" HOSYO_NISSU = " & PI_BdStruct.HOSYO_NISSU & ", ")
            Call wSb.AppendLine(" BIKOU = N'" & Replace(PI_BdStruct.BIKOU, "'", "''") & "', ")
            Call wSb.AppendLine(" SIRSK_CD = '" & Replace(PI_BdStruct.SIRSK_CD, "'", "''") & "', ")
            Call wSb.AppendLine(" CHECK_MK = " & PI_BdStruct.CHECK_MK & ", ")
            Call wSb.AppendLine(" MNT_PG_ID = 'C30', ")
            Call wSb.AppendLine(" MNT_PC_NM = N'" & Replace(gstrTanmatuName, "'", "''") & "', ")
            Call wSb.AppendLine(" MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', ")
            Call wSb.AppendLine(" CHG_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', ")
            Call wSb.AppendLine(" INPMAN = '" & Replace(PI_BdStruct.INPMAN, "'", "''") & "', ")
            Call wSb.AppendLine(" CNTER = (CNTER + 1) ")
            Call wSb.AppendLine("WHERE ")
            Call wSb.AppendLine(" MDATA_NO = " & PI_MDataNo & " AND ")
            Call wSb.AppendLine(" MMEI_SEQ = " & PI_BdStruct.MMEI_SEQ & " AND ")
            Call wSb.AppendLine(" GYO_SYU_FL = " & PI_GyoSyuFl & " AND ")
            Call wSb.AppendLine(" KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")

            'SQL発行
            wResult = m_Com01.RunSql(wSb.ToString, wEff)

            '例外エラーの場合
            If wResult <> Com01Def.Com01Err.Ok Then
                If wResult = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg &= vbCrLf & "(見積データボディ　データNo[" & PI_MDataNo & "]　明細SEQ[" & PI_BdStruct.MMEI_SEQ & "]　行種類フラグ[" & PI_GyoSyuFl & "])"

                Else
                    PO_ErrMsg = "見積データボディの更新に失敗しました。"
                    PO_ErrMsg &= vbCrLf & "(見積データボディ　データNo[" & PI_MDataNo & "]　明細SEQ[" & PI_BdStruct.MMEI_SEQ & "]　行種類フラグ[" & PI_GyoSyuFl & "])"
                End If
                Exit Function
            End If

            ' Fails when no companion row exists for this MMEI_SEQ, so Upd is valid only for a
            ' companion that was stored earlier.
            If wEff = 0 Then
                PO_ErrMsg = "更新データがありませんでした。"
                PO_ErrMsg &= vbCrLf & "(見積データボディ　データNo[" & PI_MDataNo & "]　明細SEQ[" & PI_BdStruct.MMEI_SEQ & "]　行種類フラグ[" & PI_GyoSyuFl & "])"
                Exit Function
            End If

            '処理正常時終了
            Update_D02_MIT_BD_SubLine = PUBCONST.RTN_OK

        Catch ex As Exception
            Dim wSF As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + wSF.GetMethod.ReflectedType.ToString + vbCrLf + wSF.GetMethod.Name
        End Try

    End Function

    Public Function Delete_D02_MIT_BD(ByVal PI_KaisyaCd As String, _
                                      ByVal PI_MDataNo As Integer, _
                                      ByRef PO_ErrMsg As String, _
                                      Optional ByVal PI_MMeiSeq As Integer = -1, _
                                      Optional ByVal PI_GyoSyuFl As Integer = -1) As Integer

        Const THIS_METHOD_NAME As String = "Delete_D02_MIT_BD"
        Delete_D02_MIT_BD = PUBCONST.RTN_ERR 'エラー値をデフォルトに

        Try
            PO_ErrMsg = ""

            '更新用SQL
            Dim wResult As Com01Def.Com01Err
            Dim wSql As String = ""

            wSql = ""
            wSql &= "DELETE FROM D02_MIT_BD "

            wSql &= "WHERE "
            wSql &= " MDATA_NO = " & PI_MDataNo & " AND "

            ' Each optional filter ends in AND, and the company condition closes the chain, as in
            ' MakeSqlRead.
            If PI_MMeiSeq <> -1 Then
                wSql &= " MMEI_SEQ = " & PI_MMeiSeq & " AND "
            End If

            If PI_GyoSyuFl <> -1 Then
                wSql &= " GYO_SYU_FL = " & PI_GyoSyuFl & " AND "
            End If

            wSql &= " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            'SQL発行
            wResult = m_Com01.RunSql(wSql)

            '例外エラーの場合
            If wResult <> Com01Def.Com01Err.Ok Then
                If wResult = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。"
                    ' The message lists the filters used, and for a filter left at -1 it shows the
                    ' text meaning 'all'.
                    PO_ErrMsg &= vbCrLf & "(見積データボディ　データNo[" & PI_MDataNo & "]"
                    If PI_MMeiSeq <> -1 Then
                        PO_ErrMsg &= "　明細SEQ[" & PI_MMeiSeq & "]"
                    Else
                        PO_ErrMsg &= "　明細SEQ[全て]"
                    End If
                    If PI_GyoSyuFl <> -1 Then
                        PO_ErrMsg &= "　行種類フラグ[" & PI_GyoSyuFl & "]"
                    Else
                        PO_ErrMsg &= "　行種類フラグ[全て]"
                    End If
                    PO_ErrMsg &= ")"
                    Exit Function
                Else
                    PO_ErrMsg = "見積データボディの更新に失敗しました。"
                    PO_ErrMsg &= vbCrLf & "(見積データボディ　データNo[" & PI_MDataNo & "]"
                    If PI_MMeiSeq <> -1 Then
                        PO_ErrMsg &= "　明細SEQ[" & PI_MMeiSeq & "]"
                    Else
                        PO_ErrMsg &= "　明細SEQ[全て]"
                    End If
                    If PI_GyoSyuFl <> -1 Then
                        PO_ErrMsg &= "　行種類フラグ[" & PI_GyoSyuFl & "]"
                    Else
                        PO_ErrMsg &= "　行種類フラグ[全て]"
                    End If
                    PO_ErrMsg &= ")"
                    Exit Function
                End If
            End If

            '処理正常時終了
            Delete_D02_MIT_BD = PUBCONST.RTN_OK

        Catch ex As Exception
            Dim wSF As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + wSF.GetMethod.ReflectedType.ToString + vbCrLf + wSF.GetMethod.Name
        End Try

    End Function

#End Region

#Region "見積データ_ログ"

    ''' <summary>
    ''' 見積データ(動作ログ用)の追加
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_MDataNo">データNo</param>
    ''' <param name="PI_LogKbn">ログ区分</param>
    ''' <param name="PI_MntYmd">更新日時</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ格納変数</param> 
    ''' <returns>戻り値 0:OK 0以外:NG</returns>
    ''' <remarks></remarks>
    Public Function Insert_DR01_MIT_HD_LOG(ByVal PI_KaisyaCd As String, _
                                           ByVal PI_MDataNo As Integer, _
                                           ByVal PI_LogKbn As genmLogKbn, _
                                           ByVal PI_MntYmd As String, _
                                           ByRef PO_ErrMsg As String) As Integer

        ' Copies the current D01 row for this MDATA_NO into DR01_MIT_HD_LOG with INSERT ...
        ' SELECT. It adds LOG_FL from PI_LogKbn and stamps MNT_YMD and CHG_YMD with PI_MntYmd,
        ' while TRK_YMD keeps the row's value. After the header is gone no row matches, which is
        ' why callers log before deleting and after inserting or updating. Inserting zero rows is
        ' not treated as an error.
        Const THIS_METHOD_NAME As String = "Insert_DR01_MIT_HD_LOG"
        Insert_DR01_MIT_HD_LOG = PUBCONST.RTN_ERR 'エラー値をデフォルトに

        Dim wResult As Com01Def.Com01Err
        Dim wSb As New StringBuilder '20130807 Modi

        Try
            PO_ErrMsg = ""

            '履歴データを更新
            wSb.Length = 0

            '20130807 Add
            Call wSb.AppendLine("INSERT INTO DR01_MIT_HD_LOG (")

            '20130807 Add
            Call wSb.AppendLine(" KAISYA_CD, ")
            Call wSb.AppendLine(" MDATA_NO, ")
            Call wSb.AppendLine(" MIT_NO, ")
            Call wSb.AppendLine(" DEN_YMD, ")
            Call wSb.AppendLine(" MIT_STATE, ")
            Call wSb.AppendLine(" JYU_KAKUDO, ")
            Call wSb.AppendLine(" JYU_RELAY_FL, ")
            Call wSb.AppendLine(" TORIHIKI_CD, ")
            Call wSb.AppendLine(" TORIHIKI_NM, ")
            Call wSb.AppendLine(" YUKOKIGEN_CD, ")
            Call wSb.AppendLine(" YUKOKIGEN_NM, ")
            Call wSb.AppendLine(" NOUNYUKIGEN_CD, ")
            Call wSb.AppendLine(" NOUNYUKIGEN_NM, ")
            Call wSb.AppendLine(" START_YMD, ")
            Call wSb.AppendLine(" HAIT_YMD, ")
            Call wSb.AppendLine(" HAIT_TIME, ")
            Call wSb.AppendLine(" TOKSK_CD, ")
            Call wSb.AppendLine(" TOKSK_NM1, ")
            Call wSb.AppendLine(" TOKSK_NM2, ")
            Call wSb.AppendLine(" GENBA_CD, ")
            Call wSb.AppendLine(" GENBA_NM1, ")
            Call wSb.AppendLine(" GENBA_NM2, ")
            Call wSb.AppendLine(" POST_NO, ")
            Call wSb.AppendLine(" ADR1, ")
            Call wSb.AppendLine(" ADR2, ")
            Call wSb.AppendLine(" TELNO, ")
            Call wSb.AppendLine(" GOTANTOU, ")
            Call wSb.AppendLine(" TOKSK_TNO, ")
            Call wSb.AppendLine(" TAX_PROC_FL, ")
            Call wSb.AppendLine(" TAN_CD, ")
            Call wSb.AppendLine(" BUKA_CD, ")
            Call wSb.AppendLine(" JIGYOU_CD, ")
            Call wSb.AppendLine(" KENMEI, ")
            Call wSb.AppendLine(" TEKI_CD, ")
            Call wSb.AppendLine(" TEKI_NM, ")
            Call wSb.AppendLine(" MEMO, ")
            Call wSb.AppendLine(" CHECK_FL, ")
            Call wSb.AppendLine(" DENHA_FL, ")
            Call wSb.AppendLine(" TOTAL_KIN, ")
            Call wSb.AppendLine(" LINE_CNT, ")
            Call wSb.AppendLine(" MNT_PG_ID, ")
            Call wSb.AppendLine(" MNT_PC_NM, ")
            Call wSb.AppendLine(" LOG_FL, ")
            Call wSb.AppendLine(" TRK_YMD, ")
            Call wSb.AppendLine(" MNT_YMD, ")
            Call wSb.AppendLine(" CHG_YMD, ")
            Call wSb.AppendLine(" INPMAN, ")
            Call wSb.AppendLine(" CNTER ")

            Call wSb.AppendLine(") ")

            Call wSb.AppendLine("SELECT ")
            Call wSb.AppendLine(" MH.KAISYA_CD, ")
            Call wSb.AppendLine(" MH.MDATA_NO, ")
            Call wSb.AppendLine(" MH.MIT_NO, ")
            Call wSb.AppendLine(" MH.DEN_YMD, ")
            Call wSb.AppendLine(" MH.MIT_STATE, ")
            Call wSb.AppendLine(" MH.JYU_KAKUDO, ")
            Call wSb.AppendLine(" MH.JYU_RELAY_FL, ")
            Call wSb.AppendLine(" MH.TORIHIKI_CD, ")
            Call wSb.AppendLine(" MH.TORIHIKI_NM, ")
            Call wSb.AppendLine(" MH.YUKOKIGEN_CD, ")
            Call wSb.AppendLine(" MH.YUKOKIGEN_NM, ")
            Call wSb.AppendLine(" MH.NOUNYUKIGEN_CD, ")
            Call wSb.AppendLine(" MH.NOUNYUKIGEN_NM, ")
            Call wSb.AppendLine(" MH.START_YMD, ")
            Call wSb.AppendLine(" MH.HAIT_YMD, ")
            Call wSb.AppendLine(" MH.HAIT_TIME, ")
            Call wSb.AppendLine(" MH.TOKSK_CD, ")
            Call wSb.AppendLine(" MH.TOKSK_NM1, ")
            Call wSb.AppendLine(" MH.TOKSK_NM2, ")
            Call wSb.AppendLine(" MH.GENBA_CD, ")
            Call wSb.AppendLine(" MH.GENBA_NM1, ")
            Call wSb.AppendLine(" MH.GENBA_NM2, ")
            Call wSb.AppendLine(" MH.POST_NO, ")
            Call wSb.AppendLine(" MH.ADR1, ")
            Call wSb.AppendLine(" MH.ADR2, ")
            Call wSb.AppendLine(" MH.TELNO, ")
            Call wSb.AppendLine(" MH.GOTANTOU, ")
            Call wSb.AppendLine(" MH.TOKSK_TNO, ")
            Call wSb.AppendLine(" MH.TAX_PROC_FL, ")
            Call wSb.AppendLine(" MH.TAN_CD, ")
            Call wSb.AppendLine(" MH.BUKA_CD, ")
            Call wSb.AppendLine(" MH.JIGYOU_CD, ")
            Call wSb.AppendLine(" MH.KENMEI, ")
            Call wSb.AppendLine(" MH.TEKI_CD, ")
            Call wSb.AppendLine(" MH.TEKI_NM, ")
            Call wSb.AppendLine(" MH.MEMO, ")
            Call wSb.AppendLine(" MH.CHECK_FL, ")
            Call wSb.AppendLine(" MH.DENHA_FL, ")
            Call wSb.AppendLine(" MH.TOTAL_KIN, ")
            Call wSb.AppendLine(" MH.LINE_CNT, ")
            ' MNT_PG_ID and MNT_PC_NM describe this session, not the row being copied.
            Call wSb.AppendLine(" 'C30', ")
            Call wSb.AppendLine(" '" & Replace(gstrTanmatuName, "'", "''") & "', ")
            ' The enum is written as its number inside quotes.
            Call wSb.AppendLine(" '" & PI_LogKbn & "', ")
            Call wSb.AppendLine(" MH.TRK_YMD, ")
            Call wSb.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "', ")
            Call wSb.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "', ")
            ' For Delete entries INPMAN is the current user (gstrInpMan); for the other kinds the
            ' row's own INPMAN is kept.
            If PI_LogKbn = genmLogKbn.Delete Then
                Call wSb.AppendLine(" '" & Replace(gstrInpMan, "'", "''") & "', ")
            Else
                Call wSb.AppendLine(" MH.INPMAN, ")
            End If
            ' CNTER is copied, so the log shows which version of the header was captured.
            Call wSb.AppendLine(" MH.CNTER ")
            Call wSb.AppendLine("FROM ")
            Call wSb.AppendLine(" D01_MIT_HD AS MH ")
            Call wSb.AppendLine("WHERE ")
            Call wSb.AppendLine(" MH.MDATA_NO = " & PI_MDataNo & " AND ")
            Call wSb.AppendLine(" MH.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")

            'SQL発行
            wResult = m_Com01.RunSql(wSb.ToString())

            '例外エラーの場合
            If wResult <> Com01Def.Com01Err.Ok Then

                If wResult = Com01Def.Com01Err.PrKeyErr Then
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。"
                    PO_ErrMsg &= vbCrLf & "(見積履歴データヘッダ　データNo[" & PI_MDataNo & "]　更新日時[" & PI_MntYmd & "])"

                ElseIf wResult = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。"
                    PO_ErrMsg &= vbCrLf & "(見積履歴データヘッダ　データNo[" & PI_MDataNo & "]　更新日時[" & PI_MntYmd & "])"

                Else
                    PO_ErrMsg = "見積履歴データヘッダの追加に失敗しました。"
                    PO_ErrMsg &= vbCrLf & "(見積履歴データヘッダ　データNo[" & PI_MDataNo & "]　更新日時[" & PI_MntYmd & "])"

                End If
                Exit Function

            End If

            '処理正常時終了
            Insert_DR01_MIT_HD_LOG = PUBCONST.RTN_OK

        Catch ex As Exception
            Dim wSF As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + wSF.GetMethod.ReflectedType.ToString + vbCrLf + wSF.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 見積データ(動作ログ用)の追加(ボディ全件)
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_MDataNo">見積データNo</param>
    ''' <param name="PI_LogKbn">ログ区分</param>
    ''' <param name="PI_MntYmd">更新日時</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ格納変数</param> 
    ''' <returns>戻り値 0:OK 0以外:NG</returns>
    ''' <remarks></remarks>
    Public Function Insert_DR02_MIT_BD_LOG_All(ByVal PI_KaisyaCd As String, _
                                               ByVal PI_MDataNo As Integer, _
                                               ByVal PI_LogKbn As genmLogKbn, _
                                               ByVal PI_MntYmd As String, _
                                               ByRef PO_ErrMsg As String) As Integer

        ' Copies every D02 row of the MDATA_NO, normal and companion rows alike, into
        ' DR02_MIT_BD_LOG. Unlike the header log there is no LOG_FL column, and MNT_PG_ID and
        ' MNT_PC_NM are copied from each row, so PI_LogKbn only decides INPMAN. A header with no
        ' body rows logs nothing and still succeeds.
        Const THIS_METHOD_NAME As String = "Insert_DR02_MIT_BD_LOG_All"
        Insert_DR02_MIT_BD_LOG_All = PUBCONST.RTN_ERR 'エラー値をデフォルトに

        Dim wResult As Com01Def.Com01Err
        Dim wSb As New StringBuilder '20130807 Modi

        Try
            PO_ErrMsg = ""

            '履歴データを更新
            wSb.Length = 0

            '20130807 Add
            Call wSb.AppendLine("INSERT INTO DR02_MIT_BD_LOG (")

            '20130807 Add
            Call wSb.AppendLine(" KAISYA_CD, ")
            Call wSb.AppendLine(" MDATA_NO, ")
            Call wSb.AppendLine(" MIT_NO, ")
            Call wSb.AppendLine(" MMEI_SEQ, ")
            Call wSb.AppendLine(" LINE_NO, ")
            Call wSb.AppendLine(" GYO_SYU_FL, ")
            Call wSb.AppendLine(" DENKU_CD, ")
            Call wSb.AppendLine(" LOSS_FL, ")
            Call wSb.AppendLine(" JYU_SUMI_FL, ")
            Call wSb.AppendLine(" SOUKO_CD, ")
            Call wSb.AppendLine(" HIN_CD, ")
            Call wSb.AppendLine(" HIN_NM1, ")
            Call wSb.AppendLine(" KIKAKU, ")
            Call wSb.AppendLine(" HIN_SYU_CD, ")
            Call wSb.AppendLine(" KAZEI_CD, ")
            Call wSb.AppendLine(" ZEIRIT, ")
            Call wSb.AppendLine(" SUR, ")
            Call wSb.AppendLine(" TANI_NM, ")
            Call wSb.AppendLine(" TANKA, ")
            Call wSb.AppendLine(" KIN, ")
            Call wSb.AppendLine(" ZEIOFF, ")
            Call wSb.AppendLine(" ZEI, ")
            Call wSb.AppendLine(" IKKATUZEI, ")
            Call wSb.AppendLine(" GENTANKA, ")
            Call wSb.AppendLine(" GENKA, ")
            Call wSb.AppendLine(" HAIT_KBN, ")
            Call wSb.AppendLine(" HENK_KBN, ")
            Call wSb.AppendLine(" HENK_YMD, ")
            Call wSb.AppendLine(" TUKISU, ")
            Call wSb.AppendLine(" NISSU, ")
            Call wSb.AppendLine(" HOSYO_NISSU, ")
            Call wSb.AppendLine(" BIKOU, ")
            Call wSb.AppendLine(" SIRSK_CD, ")
            Call wSb.AppendLine(" CHECK_MK, ")
            Call wSb.AppendLine(" MNT_PG_ID, ")
            Call wSb.AppendLine(" MNT_PC_NM, ")
            Call wSb.AppendLine(" TRK_YMD, ")
            Call wSb.AppendLine(" MNT_YMD, ")
            Call wSb.AppendLine(" CHG_YMD, ")
            Call wSb.AppendLine(" INPMAN, ")
            Call wSb.AppendLine(" CNTER ")
            Call wSb.AppendLine(") ")

            Call wSb.AppendLine("SELECT ")
            Call wSb.AppendLine(" MB.KAISYA_CD, ")
            Call wSb.AppendLine(" MB.MDATA_NO, ")
            Call wSb.AppendLine(" MB.MIT_NO, ")
            Call wSb.AppendLine(" MB.MMEI_SEQ, ")
            Call wSb.AppendLine(" MB.LINE_NO, ")
            Call wSb.AppendLine(" MB.GYO_SYU_FL, ")
            Call wSb.AppendLine(" MB.DENKU_CD, ")
            Call wSb.AppendLine(" MB.LOSS_FL, ")
            Call wSb.AppendLine(" MB.JYU_SUMI_FL, ")
            Call wSb.AppendLine(" MB.SOUKO_CD, ")
            Call wSb.AppendLine(" MB.HIN_CD, ")
            Call wSb.AppendLine(" MB.HIN_NM1, ")
            Call wSb.AppendLine(" MB.KIKAKU, ")
            Call wSb.AppendLine(" MB.HIN_SYU_CD, ")
            Call wSb.AppendLine(" MB.KAZEI_CD, ")
            Call wSb.AppendLine(" MB.ZEIRIT, ")
            Call wSb.AppendLine(" MB.SUR, ")
            Call wSb.AppendLine(" MB.TANI_NM, ")
            Call wSb.AppendLine(" MB.TANKA, ")
            Call wSb.AppendLine(" MB.KIN, ")
            Call wSb.AppendLine(" MB.ZEIOFF, ")
            Call wSb.AppendLine(" MB.ZEI, ")
            Call wSb.AppendLine(" MB.IKKATUZEI, ")
            Call wSb.AppendLine(" MB.GENTANKA, ")
            Call wSb.AppendLine(" MB.GENKA, ")
            Call wSb.AppendLine(" MB.HAIT_KBN, ")
            Call wSb.AppendLine(" MB.HENK_KBN, ")
            Call wSb.AppendLine(" MB.HENK_YMD, ")
            Call wSb.AppendLine(" MB.TUKISU, ")
            Call wSb.AppendLine(" MB.NISSU, ")
            Call wSb.AppendLine(" MB.HOSYO_NISSU, ")
            Call wSb.AppendLine(" MB.BIKOU, ")
            Call wSb.AppendLine(" MB.SIRSK_CD, ")
            Call wSb.AppendLine(" MB.CHECK_MK, ")
            ' Taken from the stored row, unlike the header log, which writes this session's
            ' values.
            Call wSb.AppendLine(" MB.MNT_PG_ID, ")
            Call wSb.AppendLine(" MB.MNT_PC_NM, ")
            Call wSb.AppendLine(" MB.TRK_YMD, ")
            ' MNT_YMD and CHG_YMD take PI_MntYmd; TRK_YMD and CNTER keep the row's values.
            Call wSb.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "', ")
            Call wSb.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "', ")
            If PI_LogKbn = genmLogKbn.Delete Then
                Call wSb.AppendLine(" '" & Replace(gstrInpMan, "'", "''") & "', ")
            Else
                Call wSb.AppendLine(" MB.INPMAN, ")
            End If
            Call wSb.AppendLine(" MB.CNTER ")
            Call wSb.AppendLine("FROM ")
            Call wSb.AppendLine(" D02_MIT_BD AS MB ")

            Call wSb.AppendLine("WHERE ")
            Call wSb.AppendLine(" MB.MDATA_NO = " & PI_MDataNo & " AND ")
            Call wSb.AppendLine(" MB.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")

            'SQL発行
            wResult = m_Com01.RunSql(wSb.ToString())

            '例外エラーの場合
            If wResult <> Com01Def.Com01Err.Ok Then

                If wResult = Com01Def.Com01Err.PrKeyErr Then
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。"
                    PO_ErrMsg &= vbCrLf & "(見積履歴データボディ　データNo[" & PI_MDataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"

                ElseIf wResult = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。"
                    PO_ErrMsg &= vbCrLf & "(見積履歴データボディ　データNo[" & PI_MDataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"

                Else
                    PO_ErrMsg = "見積履歴データボディの追加に失敗しました。"
                    PO_ErrMsg &= vbCrLf & "(見積履歴データボディ　データNo[" & PI_MDataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"

                End If
                Exit Function

            End If

            '処理正常時終了
            Insert_DR02_MIT_BD_LOG_All = PUBCONST.RTN_OK

        Catch ex As Exception
            Dim wSF As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + wSF.GetMethod.ReflectedType.ToString + vbCrLf + wSF.GetMethod.Name
        End Try

    End Function

#End Region

#Region "その他"

    ''' <summary>
    ''' 見積データ消費税計算用グリッド情報を構造体にセット
    ''' </summary>
    ''' <param name="PI_TaxProcFl">消費税計算処理フラグ</param>
    ''' <param name="PI_TaxHsuFl">消費税端数処理フラグ</param>
    ''' <param name="PI_ZeiCyoseiAri">消費税転嫁計算の有無あり：True なし:False</param>
    ''' <param name="PI_TotalByZeirit">消費税別集計配列</param>
    ''' <param name="PO_Hd_old">格納先の見積データ構造体(更新前データも含む・主に行数カウント用)</param> 
    ''' <param name="PO_Hd">格納先の見積データ構造体</param> 
    ''' <param name="PO_ErrMsg">エラーメッセージ格納変数</param> 
    ''' <returns>0:OK 0以外:NG</returns>
    ''' <remarks></remarks>
    Public Function SetBdList_DenpyoZei(ByVal PI_TaxProcFl As genmTaxProcFl, _
                                        ByVal PI_TaxHsuFl As genmTaxHsuFl, _
                                        ByRef PI_ZeiCyoseiAri As Boolean, _
                                        ByRef PI_TotalByZeirit As List(Of gtypTotalByZeirit), _
                                        ByRef PO_Hd As gtypMitHd, _
                                        ByRef PO_Hd_old As gtypMitHd, _
                                        ByRef PO_ErrMsg As String) As Integer

        ' Prepares PO_Hd.Bd for a write. It numbers unnumbered lines, rebuilds or reuses the
        ' per-tax-code totals, and lets FK22_CalcDenpyoZei compute them. It then pushes each
        ' total's rounding difference into one matching line. For DenSoto it appends one tax line
        ' per non-zero rate, reusing the old tax line for that code and rate as Upd and adding new
        ' ones as Add. Old tax lines that are no longer needed are appended as Del, so
        ' UpdateOneDenpyo removes them.
        Const THIS_METHOD_NAME As String = "SetBdList_DenpyoZei"
        SetBdList_DenpyoZei = PUBCONST.RTN_ERR 'エラー値をデフォルトに

        ' Highest MMEI_SEQ seen so far; new lines and new tax lines take the next numbers above
        ' it.
        Dim wMMEI_SEQ As Integer
        Dim wTmpBD As New gtypMitBd
        ' Line number for the first generated tax line; each later generated line raises it by
        ' one.
        Dim wTaxStartLineNo As Integer = gunyTAX_LAST_LINE_NO
        ' Tax lines (LINE_NO at or above gunyTAX_LAST_LINE_NO) of the stored version, kept for
        ' reuse or deletion.
        Dim wOldBdList As New List(Of gtypMitBd)

        Try
            PO_ErrMsg = ""

            wMMEI_SEQ = 0

            '既存データの明細SEQ数取得
            If PO_Hd_old.MDATA_NO <> 0 Then
                '税消費ライン以降の行を取得しておく
                For ii As Integer = 0 To PO_Hd_old.Bd.Count - 1
                    If wMMEI_SEQ < PO_Hd_old.Bd(ii).MMEI_SEQ Then
                        wMMEI_SEQ = PO_Hd_old.Bd(ii).MMEI_SEQ    'SEQの最大をとる
                    End If

                    '変更前データから消費税行のデータをコピー
                    If PO_Hd_old.Bd(ii).LINE_NO >= gunyTAX_LAST_LINE_NO Then
                        Dim wBD As New gtypMitBd
                        ' The struct is copied into wBD, so later changes to the copy leave
                        ' PO_Hd_old untouched.
                        wBD = PO_Hd_old.Bd(ii)
                        Call wOldBdList.Add(wBD)
                    End If
                Next

            End If

            'データに存在するMMEI_SEQをチェック
            For ii As Integer = 0 To PO_Hd.Bd.Count - 1
                ' Current lines can carry SEQs above the old maximum, for example ones numbered by
                ' an earlier call, so they are included as well.
                If wMMEI_SEQ < PO_Hd.Bd(ii).MMEI_SEQ Then
                    wMMEI_SEQ = PO_Hd.Bd(ii).MMEI_SEQ   'SEQの最大をとる
                End If
            Next

            '入力データを設定
            For ii As Integer = 0 To PO_Hd.Bd.Count - 1

                '入力された行が維持されていたら更新IDをセット
                If PO_Hd.Bd(ii).DelChk = False Then

                    ' List items are structures, so an item cannot be changed in place through the
                    ' indexer. It is copied out, changed and stored back.
                    wTmpBD = PO_Hd.Bd(ii)

                    'MMEI_SEQがセットされていないとき
                    If wTmpBD.MMEI_SEQ = 0 Then
                        ' Example: with a maximum of 5, two lines with SEQ 0 get 6 and 7 in list
                        ' order. DelChk lines keep 0.
                        wMMEI_SEQ += 1
                        wTmpBD.MMEI_SEQ = wMMEI_SEQ     'SEQ付与
                    End If

                    '再セット
                    PO_Hd.Bd(ii) = wTmpBD
                End If
            Next

            ' When no prepared total is supplied, the totals are rebuilt from every line and every
            ' companion, DelChk lines included, and passed once to FK22_CalcDenpyoZei with False.
            ' The call with True below then runs in both cases.
            If PI_ZeiCyoseiAri = False Then
                ' The new list replaces the caller's reference, because the parameter is ByRef.
                PI_TotalByZeirit = New List(Of gtypTotalByZeirit)

                '消費税計算集計金額(データに保存される金額の集計）
                For ii As Integer = 0 To PO_Hd.Bd.Count - 1
                    With PO_Hd.Bd(ii)
                        ' A companion that was never loaded is passed with its initialized values:
                        ' an empty code, rate 0 and zero amounts.
                        Call FK22_AddToTotalByZeirit(PI_TotalByZeirit, .KAZEI_CD, .KAZEI_RM, .ZEIRIT, .KIN, .ZEIOFF, .ZEI)
                    End With

                    With PO_Hd.Bd(ii).KihonLine
                        Call FK22_AddToTotalByZeirit(PI_TotalByZeirit, .KAZEI_CD, .KAZEI_RM, .ZEIRIT, .KIN, .ZEIOFF, .ZEI)
                    End With

                Next

                '消費税転嫁計算なし
                Call FK22_CalcDenpyoZei(PI_TaxProcFl, PI_TaxHsuFl, PI_TotalByZeirit, False)
            End If


            '再計算(データに保存される形の金額の集計）
            Call FK22_CalcDenpyoZei(PI_TaxProcFl, PI_TaxHsuFl, PI_TotalByZeirit, True)

            '消費税転嫁計算
            '消費税転嫁計算ありの時
            If PI_TaxProcFl = genmTaxProcFl.DenSoto OrElse PI_TaxProcFl = genmTaxProcFl.DenUti Then
                '消費税別集計がある時
                If PI_TotalByZeirit.Count > 0 Then

                    '消費税端数金額をデータに設定(各明細のデータ消費税に加算）
                    For ii As Integer = 0 To PI_TotalByZeirit.Count - 1
                        ' Each total's HasuuZei goes only into the first non-DelChk line with the
                        ' same KAZEI_CD and ZEIRIT (Exit For), so a difference is never applied
                        ' twice. With DenUti, the line's ZEIOFF drops by HasuuZei and ZEI rises by
                        ' it, keeping their sum, and IKKATUZEI takes the total's value. Otherwise
                        ' only ZEI rises.
                        For jj As Integer = 0 To PO_Hd.Bd.Count - 1
                            If PO_Hd.Bd(jj).DelChk = False Then

                                ' Copied out and written back below, because list items are
                                ' structures.
                                wTmpBD = PO_Hd.Bd(jj)

                                With wTmpBD

                                    '課税区分と消費税率が同じ行なら消費税端数金額を加算 20130409 Modi
                                    If PI_TotalByZeirit(ii).KAZEI_CD = .KAZEI_CD AndAlso PI_TotalByZeirit(ii).ZEIRIT = .ZEIRIT Then

                                        ' Example with DenUti: ZEIOFF 1000, ZEI 100 and a HasuuZei
                                        ' of 2 become ZEIOFF 998 and ZEI 102.
                                        If PI_TaxProcFl = genmTaxProcFl.DenUti Then
                                            .ZEIOFF -= PI_TotalByZeirit(ii).HasuuZei
                                            .ZEI += PI_TotalByZeirit(ii).HasuuZei
                                            .IKKATUZEI = PI_TotalByZeirit(ii).IKKATUZEI
                                        Else
                                            ''Add 2011/12/01
                                            .ZEI += PI_TotalByZeirit(ii).HasuuZei
                                        End If

                                        '再設定
                                        PO_Hd.Bd(jj) = wTmpBD

                                        '次の集計配列へ
                                        Exit For
                                    End If
                                End With


                            End If
                        Next
                    Next
                End If
            End If

            '消費税転嫁計算あり
            'データに消費税明細の集計をセット
            If PI_TaxProcFl = genmTaxProcFl.DenSoto Then

                Dim wDenkuCd As String = ""
                Dim wEditZeiCd(-1) As gtypTotalByZeirit
                Dim wTaxUpKomiFl As Boolean

                ' Fixed DENKU_CD for generated tax lines. The header methods count only DENKU_CD
                ' '991' among tax lines, so these lines do not add to LINE_CNT.
                wDenkuCd = "961"

                ' The totals are sorted by KAZEI_CD and then ZEIRIT, so the generated tax lines
                ' get their line numbers in that order, whatever order the totals were collected
                ' in.
                If PI_TotalByZeirit.Count > 0 Then

                    '消費税集計配列を課税区分・消費税率の昇順でソートする
                    wEditZeiCd = (From wItem As gtypTotalByZeirit In PI_TotalByZeirit _
                                  Order By wItem.KAZEI_CD, wItem.ZEIRIT).ToArray

                    For ii As Integer = 0 To wEditZeiCd.Count - 1
                        wTaxUpKomiFl = False

                        ' A zero rate produces no tax line.
                        If wEditZeiCd(ii).ZEIRIT <> 0 Then
                            '消費税行作成
                            wTmpBD = New gtypMitBd
                            Call wTmpBD.Initialize()

                            '過去の行内に同じ消費税率が存在する時
                            For jj As Integer = 0 To wOldBdList.Count - 1
                                ' Reusing the stored tax line with the same code and rate keeps
                                ' its MMEI_SEQ and CNTER, so that row is updated in place rather
                                ' than deleted and added again.
                                If wOldBdList(jj).KAZEI_CD = wEditZeiCd(ii).KAZEI_CD AndAlso _
                                        wOldBdList(jj).ZEIRIT = wEditZeiCd(ii).ZEIRIT Then
                                    wTmpBD = wOldBdList(jj)
                                    wTaxUpKomiFl = True
                                    Exit For
                                End If
                            Next

                            '一番上の消費税でないとき
                            If ii <> 0 Then
                                ' The increment sits inside the non-zero branch but depends on the
                                ' index. Example with sorted totals (A,0), (A,8), (A,10): the
                                ' first is skipped, and the others get lines T+1 and T+2, where T
                                ' is gunyTAX_LAST_LINE_NO. The first tax line gets T itself only
                                ' when the first sorted total has a non-zero rate.
                                wTaxStartLineNo += 1
                            End If

                            '過去行が存在する場合、内容を更新
                            'データに対象消費税行が存在しないとき、追加行とする
                            If PO_Hd_old.MDATA_NO <> 0 AndAlso wTaxUpKomiFl <> False Then
                                ' Upd is used only when editing a stored header for which a
                                ' matching old tax line exists; otherwise the line takes the next
                                ' MMEI_SEQ and Add.
                                wTmpBD.KousinSiji = enmKouSiji.Upd
                                ' SetBd_DenSotoLine overwrites only the line number, DENKU_CD,
                                ' item fields, tax code, rate, IKKATUZEI and INPMAN. A reused line
                                ' keeps its other stored values, and a new one keeps the zeros
                                ' from Initialize.
                                Call SetBd_DenSotoLine(wDenkuCd, wTaxStartLineNo, wEditZeiCd(ii), wTmpBD)
                            Else
                                '新規行の時
                                wMMEI_SEQ += 1
                                wTmpBD.MMEI_SEQ = wMMEI_SEQ
                                wTmpBD.KousinSiji = enmKouSiji.Add
                                Call SetBd_DenSotoLine(wDenkuCd, wTaxStartLineNo, wEditZeiCd(ii), wTmpBD)
                            End If

                            ' Tax lines are appended after the input lines.
                            PO_Hd.Bd.Add(wTmpBD)
                        End If
                    Next


                End If

                'データに存在しなくなった過去の消費税行を削除
                For ii As Integer = 0 To wOldBdList.Count - 1
                    ' An old tax line counts as kept if its MMEI_SEQ now appears in PO_Hd.Bd,
                    ' which is true for the lines reused above. The others are appended as Del, so
                    ' the update removes both of their rows.
                    Dim wExistObj As Boolean = True 'データに存在しない行だったらTrue,存在する行ならFalse
                    wTmpBD = wOldBdList(ii)

                    'データに存在する行かチェック
                    For jj As Integer = 0 To PO_Hd.Bd.Count - 1
                        If wTmpBD.MMEI_SEQ = PO_Hd.Bd(jj).MMEI_SEQ Then
                            wExistObj = False
                            Exit For
                        End If
                    Next

                    'データに存在しない行だったら更新区分を削除に
                    If wExistObj = True Then
                        wTmpBD.KousinSiji = enmKouSiji.Del
                        PO_Hd.Bd.Add(wTmpBD)        'リストに格納
                    End If

                Next
            Else
                ' Any tax processing other than DenSoto uses no tax lines, so every old one is
                ' appended as Del.
                If wOldBdList.Count > 0 Then
                    '消費税転嫁計算なしなら過去データの消費税行を削除
                    For ii As Integer = 0 To wOldBdList.Count - 1
                        '初期化
                        wTmpBD = wOldBdList(ii)

                        wTmpBD.KousinSiji = enmKouSiji.Del

                        '格納
                        PO_Hd.Bd.Add(wTmpBD)
                    Next

                End If
            End If

            ' Return leaves with success here; only the Catch path keeps the default RTN_ERR.
            Return PUBCONST.RTN_OK
        Catch ex As Exception
            Dim wSF As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + wSF.GetMethod.ReflectedType.ToString + vbCrLf + wSF.GetMethod.Name

        End Try

    End Function


    ''' <summary>
    ''' 消費税行用の情報をセット(伝票消費税のみ)
    ''' </summary>
    ''' <param name="PI_denkuCd">伝区CD</param>
    ''' <param name="PI_taxLineNo">該当行NO</param>
    ''' <param name="PI_totalZeirit">消費税別集計用配列</param>
    ''' <param name="PO_bd">対象のボディ情報</param>
    ''' <remarks></remarks>
    Private Sub SetBd_DenSotoLine(ByVal PI_denkuCd As String, _
                                  ByVal PI_taxLineNo As Integer, _
                                  ByRef PI_totalZeirit As gtypTotalByZeirit, _
                                  ByRef PO_bd As gtypMitBd)

        ' Fills the identifying and tax fields of a generated tax line: the LINE_NO chosen by the
        ' caller, the DENKU_CD, the item code from gunyZEI_CD, a fixed name, an empty HIN_SYU_CD,
        ' the total's KAZEI_CD, ZEIRIT and IKKATUZEI, and the current user as INPMAN.
        PO_bd.LINE_NO = PI_taxLineNo            '行NO(消費税は固定）
        PO_bd.DENKU_CD = PI_denkuCd             '伝区CD
        ' Every generated tax line carries the same item code, so these lines are told apart by
        ' KAZEI_CD and ZEIRIT.
        PO_bd.HIN_CD = gunyZEI_CD               '品CD
        PO_bd.HIN_NM1 = "消費税"                '品名1
        PO_bd.HIN_SYU_CD = ""                   '品種CD
        PO_bd.KAZEI_CD = PI_totalZeirit.KAZEI_CD           '課税区分コード
        PO_bd.ZEIRIT = PI_totalZeirit.ZEIRIT               '消費税率
        PO_bd.IKKATUZEI = PI_totalZeirit.IKKATUZEI         '一括税額
        PO_bd.INPMAN = gstrInpMan               '入力者

    End Sub


#End Region

End Class
