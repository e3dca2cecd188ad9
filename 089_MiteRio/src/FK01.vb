''' <summary>
''' Shared state and functions of every program: start arguments, folders, the main connection,
''' the running info (C15_UNYO), permissions (M30_KENGEN / C12_PROGRAM), the active-program table
''' (C14_ACTIVE_PG), logs, numbering (C03_SAIBANOYA) and closing-date arithmetic.
''' Functions return 0 on success, 15 when nothing was found and a negative value on error.
''' </summary>
Public Module FK01

#Region " 構造体 "
    Public Structure POINTAPI
        Public x As Integer
        Public y As Integer
    End Structure

    ''' <summary>Right and Bottom are edge coordinates, not width and height.</summary>
    Public Structure RECT
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure

    ''' <summary>Win32 WINDOWPLACEMENT layout; Length holds the struct's byte size.</summary>
    Public Structure WINDOWPLACEMENT
        Public Length As Integer
        Public flags As Integer
        Public showCmd As Integer
        Public ptMinPosition As POINTAPI
        Public ptMaxPosition As POINTAPI
        Public rcNormalPosition As RECT
    End Structure

    Public Structure gtypKazei
        Public KAZEI As String          '課税（0:課税 1:非課税 2:不課税）
        Public ZEIBUN As Integer        '1:外税、2:内税、3:非
        Public ZEIMEI As String
        Public ZEIRYK As String
        Public ZEIKRYK As String
        Public HUKBN As Integer
        Public SIKBN As Integer         '仕入区分
        Public SEKOU As String          '施工
        Public ZEIRIT As Decimal        '本体消費税率
        Public TIHOURT As Decimal       '地方消費税率
    End Structure

    Public Structure gtypNumEditorFormatDigit
        Public Tanka As String
        Public IriSur As String
        Public CaseSur As String
        Public Sur As String
        Public Jur As String
        Public Nagasa As String
        Public Kin As String
    End Structure

    ''' <summary>
    ''' Field names match the columns FK01_WriteOpeLog inserts into C16_OPERATION_LOG, except
    ''' TAN_RM, which that insert does not write; FK01_WriteOpeLog fills its columns from the
    ''' globals rather than from this structure.
    ''' </summary>
    Public Structure gtypOpelog
        Public OPE_DATE As String
        Public TAN_CD As String
        Public TAN_RM As String
        Public MENU_NM As String
        Public OPE_KBN As String
        Public OPE_DETAIL As String
        Public CLIENT_NAME As String
        Public COM_NAME As String
        Public KAISYA_CD As String
        Public PG_ID As String
        Public TANID As String
    End Structure

    ''' <summary>One C15_UNYO row.</summary>
    Public Structure gtypUnyoInfo
        Public TAN_CD As String
        Public PGID As String
        Public UNYO_KEY As String
        Public KEY_NM As String
        Public UNYO_VAL As String
        Public HENKO_OK As Boolean
        Public HYOJI_OK As Boolean
        Public BIKOU_1 As String
        Public BIKOU_2 As String
        Public BIKOU_3 As String
        ''' <summary>
        ''' Arguments come in the order TAN_CD, PG_ID, key, name, value, flags, notes, which is not
        ''' the (program, user) order of FK01_GetUnyoInfo; both callers in this module pass them in
        ''' SetItem's order, so keep it when adding calls.
        ''' </summary>
        Public Sub SetItem(ByVal PI_TanCd As String, ByVal PI_PgId As String, ByVal PI_Key As String, ByVal PI_KeyNm As String, ByVal PI_Val As String,
                           ByVal PI_HenkoOk As Boolean, ByVal PI_HyojiOk As Boolean, ByVal PI_Bikou1 As String, ByVal PI_Bikou2 As String, ByVal PI_Bikou3 As String)
            TAN_CD = PI_TanCd : PGID = PI_PgId : UNYO_KEY = PI_Key : KEY_NM = PI_KeyNm : UNYO_VAL = PI_Val
            HENKO_OK = PI_HenkoOk : HYOJI_OK = PI_HyojiOk : BIKOU_1 = PI_Bikou1 : BIKOU_2 = PI_Bikou2 : BIKOU_3 = PI_Bikou3
        End Sub
    End Structure

    ''' <summary>One sales year (C02_HANB_NDO).</summary>
    Public Structure gtypHanbInfo
        Public SETL_YMD As String
        Public FROM_YMD As String
        Public TO_YMD As String
        Public Sub Initialize()
            SETL_YMD = "" : FROM_YMD = "" : TO_YMD = ""
        End Sub
    End Structure

    ''' <summary>
    ''' Closing settings of a customer: index 0 of SIME_YMD/KAISYU_* is the per-slip (都度) entry,
    ''' 1-3 the closing days ("DD", "00" = unused, "99" = month end); KET_* 0 = interim, 1 = final settlement (MMDD).
    ''' </summary>
    Public Structure gtypSimeYmdChkArgs
        Public SIME_YMD() As String
        Public KAISYU_CD() As String
        Public KAISYU_NM() As String
        Public KET_MD() As String
        Public KET_KAISYU_CD() As String
        Public KET_KAISYU_NM() As String
        ''' <summary>
        ''' Creates four closing slots (0 = per-slip, 1-3 = closing days) and two settlement slots;
        ''' the empty strings read as 0 through Val, which FK01_CalcSimeYmd and FK01_CheckSimeYmd
        ''' treat as unused. FK01_CheckSimeYmd calls this itself when SIME_YMD is Nothing.
        ''' </summary>
        Public Sub Initialize()
            SIME_YMD = {"", "", "", ""} : KAISYU_CD = {"", "", "", ""} : KAISYU_NM = {"", "", "", ""}
            KET_MD = {"", ""} : KET_KAISYU_CD = {"", ""} : KET_KAISYU_NM = {"", ""}
        End Sub
    End Structure

    Public Structure gtypEditerCharSet
        Public Format As String
        Public ImeMode As System.Windows.Forms.ImeMode
    End Structure

    ''' <summary>
    ''' 15 is the same value as Com01Def.Com01Err.Inv and gint_RTN_NOT_HIT, so not-found results
    ''' compare equal across these enums; FK01_FncCheckHyojiPG also returns it to mean the program's
    ''' window is shown.
    ''' </summary>
    Public Enum FK01_Err
        ERR_RECORDData = 15
    End Enum
#End Region

#Region " 定数・グローバル変数 "
    ''' <summary>
    ''' Same value as Com01Def.C_CONTROL_ERR. Failures in this module return it, apart from
    ''' FK01_Initialize's checked failures, which return -1, so callers test for a negative result
    ''' rather than for this value.
    ''' </summary>
    Public Const FUNCTION_ERROR As Integer = -255
    ''' <summary>
    ''' This user code skips the permission lookup and gets every bit, sees every active program in
    ''' the title menu, and may start even without an M29_TANTO row.
    ''' </summary>
    Private Const C_ADMIN As String = "9999"
    ''' <summary>KYOKA_KBN bits: 1 照会, 2 追加, 4 変更, 8 削除, 16 実行, 32 出荷, 64 出荷取消.</summary>
    Private Const C_KENGEN_ALL As Integer = 127

    ''' <summary>
    ''' Created and opened by FK01_Initialize; the other database functions here use it without a
    ''' Nothing check, so they must run after a successful initialisation. FK01_Finalize and
    ''' FK01_WriteOpeLog check it themselves.
    ''' </summary>
    Public gcnnMain As Com01
    ''' <summary>
    ''' Must be set by the program before FK01_Initialize: the per-program ini path, the permission
    ''' lookup, the program-name query and the run-log file name all read it.
    ''' </summary>
    Public gstrPgID As String = ""
    Public gstrPgNm As String = ""
    Public gstrKaiCd As String = ""
    Public gstrKaiMei As String = ""
    Public gstrKaiRyk As String = ""
    Public gstrInpMan As String = ""
    Public gstrInpJigyou As String = ""
    Public gstrInpBuka As String = ""
    Public gstrInpYaku As String = ""
    Public gstrTanmatu As String = ""
    Public gstrTanmatuName As String = ""
    Public gstrAddParam() As String = {}
    Public gstrFormCaption As String = ""
    Public gstrDefaultPrinterNm As String = ""
    ''' <summary>
    ''' Set at start-up by FK01_CalcKessanYmd for today's date; it stays empty if that call fails,
    ''' because its result is not checked.
    ''' </summary>
    Public gstrSetlYmd As String = ""

    Public gstrExeDirNm As String = ""
    Public gstrDirNm As String = ""
    Public gstrRegDirNm As String = ""
    Public gstrMyRegDirNm As String = ""
    Public Const gint_RTN_OK As Integer = 0
    Public Const gint_RTN_NOT_HIT As Integer = 15
    Public gstrXlsDirNm As String = ""
    Public gstrImgDirNm As String = ""
    Public gstrMyTmpDirNm As String = ""
    Public gstrMyLogDirNm As String = ""
    Public gstrMyIniFullPath As String = ""
    Public gstrMyPgIniFullPath As String = ""

    ' 運用設定（C15_UNYO の共通行、UNYO_KEY = 変数名から guny / gKeta / gstr を除いた名前）
    Public gunyINP_MIN_YMD As String = ""
    Public gunyINP_MAX_YMD As String = ""
    Public gunyINP_MIN_YMD_JYUHTU As String = ""
    Public gunyINP_MAX_YMD_JYUHTU As String = ""
    Public gunyINP_SIME_YMD_URI As String = ""
    Public gunyZAIKO_KAISI_YMD As String = ""
    Public gunyKESSAN_MD As String = ""
    Public gunyKESSAN_D As String = ""
    Public gunyZEI_CD As String = ""
    Public gunyKAZEI_URI_CD As String = ""
    Public gunyKAZEI_SIR_CD As String = ""
    Public gunyWR_KEIYAKU_ID As String = ""
    ''' <summary>
    ''' Fields without an initialiser stay at 0, False or the enum's 0 member until
    ''' FK01_GetUnyoInfoComm finds a C15_UNYO row for their key. Fields with one, such as the two
    ''' search limits below, keep that default when the row is missing.
    ''' </summary>
    Public gunyTAX_LAST_LINE_NO As Integer
    Public gunyDEN_SEARCH_TOP As Integer = 1000
    Public gunyMST_SEARCH_TOP As Integer = 1000
    Public gunyHOSYO_TOUROKUSAKI As Integer
    Public gunyHOSYO_SEQ_KBN_INI As Integer
    Public gunyHIWARI_TNK_HSU_HOU As Integer
    Public gunyTOKHIN_TANKA_KBN As Integer
    ''' <summary>
    ''' Becomes True only when the stored value is exactly "1" after trimming; "true" or "2" give
    ''' False.
    ''' </summary>
    Public gunyKNSK_SIYO_HAJIMARU As Boolean
    ''' <summary>
    ''' Enum fields are filled through Enum.ToObject from the numeric value, so a stored number that
    ''' no member declares is kept as that number rather than rejected.
    ''' </summary>
    Public gunyUSE_SOUKO As FKDef.genmKyokaKbn
    Public gunyHYOJI_SETTEI_TANTO As FKDef.genmKyokaKbn
    Public gunyKENSYU_DIRECT_URI As FKDef.genmKyokaKbn
    Public gunyJYU_USE_MITGENKA As FKDef.genmKyokaKbn
    Public gunyFB_HIKI_NYUKIN_OPTION As FKDef.genmKyokaKbn
    Public gunyOPTION_SIR_KANRI As FKDef.genmKyokaKbn
    Public gunyKENSYU_SEIBI_SUMI_SUR As FKDef.genmKyokaKbn
    Public gunyDENPYO_KENSAKU_INIT_ON As FKDef.genmKyokaKbn
    Public gunySIWAKE_HIN_SYU_KIHON As FKDef.genmKyokaKbn
    Public gunySIME_DOUJI_KAKUTEI As FKDef.genmKyokaKbn
    Public gunyKENSYU_INIT_KENSYU_YMD_BLANK As FKDef.genmKyokaKbn
    Public gunyKAIKEI_SOFT As FKDef.genmKaikeiSoft
    Public gunyKNSK_INIT_JIGYOU As FKDef.genmKnskInitJigyou
    Public gunyKNSK_INIT_URI_HIN As FKDef.genmKnskInitUriHin
    Public gunySYUKKA_URI_YMD As FKDef.genmSyukkaUriYmd
    Public gunyMIHARAI_OPTION As FKDef.genmMiharaiOption
    Public gunyWEB_REPORT_OPTION As FKDef.genmWebReportOption
    Public gunyRIREKI_KBN As FKDef.genmRirekiKbn
    Public gunyAKAKUROTENKI_KBN As FKDef.genmAkakuroTenkiKbn
    Public gunyZAIKO_KJN As FKDef.genmZaikoKjn
    Public gunyINP_TAN_KBN As FKDef.genmInpTanKbn
    Public gunyZEI_SANSYUTU As FKDef.genmZeiSansyutu
    Public gunyCHECK_GENKAWARE As FKDef.genmCheck3Type
    Public gunyCHECK_ZAIKO As FKDef.genmCheck3Type
    Public gunySIHAKYOKA_KBN As FKDef.genmSihaKyoka
    Public gunyUSE_ZEIDENPYU As FKDef.genmUseZeiDenpyu
    ''' <summary>
    ''' Decimal places read from C15_UNYO; the three *_DISP values are turned into the gstrFmt*Disp
    ''' format strings at the end of FK01_GetUnyoInfoComm.
    ''' </summary>
    Public gKetaTANKA_SYOSU_DISP As Integer
    Public gKetaSUR_SYOSU_DISP As Integer
    Public gKetaJUR_SYOSU_DISP As Integer
    Public gKetaTANKA_SYOSU_CALC As Integer
    Public gKetaSUR_SYOSU_CALC As Integer
    ''' <summary>
    ''' These captions are defaults; a C15_UNYO row with key KIKAKU_TITLE, HIN_BNR1 and so on
    ''' replaces them through the gstr prefix.
    ''' </summary>
    Public gstrKIKAKU_TITLE As String = "管理番号"
    Public gstrHIN_BNR1 As String = "分類１"
    Public gstrHIN_BNR2 As String = "分類２"
    Public gstrHIN_BNR3 As String = "分類３"
    ''' <summary>
    ''' Declared without an initialiser, so these are Nothing rather than "" when no C15_UNYO row
    ''' supplies them.
    ''' </summary>
    Public gstrHIN_KBN1, gstrHIN_KBN2, gstrHIN_KBN3, gstrHIN_KBN4, gstrHIN_KBN5 As String
    Public gstrTOKSK_KBN1, gstrTOKSK_KBN2, gstrTOKSK_KBN3, gstrTOKSK_KBN4, gstrTOKSK_KBN5 As String
    Public gstrSIRSK_KBN1, gstrSIRSK_KBN2, gstrSIRSK_KBN3, gstrSIRSK_KBN4, gstrSIRSK_KBN5 As String
    Public gstrSYANAI_SEIBI1_TITLE As String = "社内整備１"
    Public gstrSYANAI_SEIBI2_TITLE As String = "社内整備２"
    Public gstrSYANAI_SEIBI3_TITLE As String = "社内整備３"
    Public gstrSEIBI_HIN_CD As String = ""
    ''' <summary>
    ''' Set to the image folder in FK01_Initialize before the running info is loaded, so a C15_UNYO
    ''' row HIN_GAZO_DIR, when present, overrides it.
    ''' </summary>
    Public gstrHIN_GAZO_DIR As String = ""
    ''' <summary>
    ''' Defaults for zero decimals; NumFmt replaces them after each load of the running info.
    ''' </summary>
    Public gstrFmtTankaSyosuDisp As String = "#,##0"
    Public gstrFmtSurSyosuDisp As String = "#,##0"
    Public gstrFmtJurSyosuDisp As String = "#,##0"

    ''' <summary>
    ''' Editor settings for code fields: the IME is switched off so only direct keyboard input
    ''' reaches them.
    ''' </summary>
    Public gusrEditerCharSet_MstCd As gtypEditerCharSet = New gtypEditerCharSet With {.Format = "9A@", .ImeMode = System.Windows.Forms.ImeMode.Disable}
    Public gusrEditerCharSet_DenNo As gtypEditerCharSet = New gtypEditerCharSet With {.Format = "9", .ImeMode = System.Windows.Forms.ImeMode.Disable}

    Public gcolorChangeRow As Color = Color.Orange
    Public gcolorGokeiBack As Color = Color.FromArgb(255, 255, 204)
    Public gcolorGokeiFore As Color = Color.Black
    Public gcolorLightBlue As Color = Color.LightBlue
    Public gcolorModeNew As Color = Color.LightSkyBlue
    Public gcolorModeEdt As Color = Color.LightGreen
    Public gcolorModeDel As Color = Color.LightPink
    Public gcolorButtonBack As Color = SystemColors.Control
    Public gcolorLabelBack As Color = Color.FromArgb(153, 221, 187)

    ''' <summary>
    ''' Permission bits of the running program for the signed-in user, loaded by FK01_Initialize;
    ''' HasKengen uses them when called with -1.
    ''' </summary>
    Private m_Kengen As Integer
#End Region

#Region " 初期化・終了 "
    ''' <summary>
    ''' Reads the arguments "company user [terminal [terminal name [extra...]]]", the connection from
    ''' FkHanbai.udl and the folders from FkHanbai.ini [FOLDER] beside the exe, then the company, the
    ''' user, the program's permission and the running info. gstrPgID is set by the caller first.
    ''' </summary>
    Public Function FK01_Initialize(ByVal PI_Hyoji As Boolean, ByRef PO_ErrMsg As String, Optional ByVal PI_Args() As String = Nothing) As Integer
        Try
            ' A supplied array must follow the GetCommandLineArgs layout, in which index 0 is the
            ' executable path and is never read, so callers put a placeholder first.
            Dim args() As String = If(PI_Args, Environment.GetCommandLineArgs())
            If args.Length < 3 Then
                PO_ErrMsg = "起動引数（会社コード 担当者コード）が指定されていません。"
                Return -1
            End If
            gstrKaiCd = args(1)
            gstrInpMan = args(2)
            ' The terminal ID falls back to the machine name and the terminal name to the terminal
            ' ID; these identify this machine's rows in C14_ACTIVE_PG and appear in both logs.
            gstrTanmatu = If(args.Length > 3, args(3), Environment.MachineName)
            gstrTanmatuName = If(args.Length > 4, args(4), gstrTanmatu)
            ' Everything from index 4 on: with args {exe, company, user, terminal, name, extra}
            ' gstrAddParam becomes {name, extra}, and with three or four arguments it is empty.
            gstrAddParam = args.Skip(4).ToArray()

            gstrExeDirNm = AppDomain.CurrentDomain.BaseDirectory
            gstrDirNm = gstrExeDirNm
            gstrRegDirNm = gstrExeDirNm
            gstrMyRegDirNm = gstrExeDirNm
            ' The ini path must be set before the IniDir calls below, which read their [FOLDER]
            ' keys from it.
            gstrMyIniFullPath = IO.Path.Combine(gstrExeDirNm, "FkHanbai.ini")
            gstrMyPgIniFullPath = IO.Path.Combine(gstrExeDirNm, "FkHb_" & gstrPgID & ".ini")
            gstrXlsDirNm = IniDir("XLS", "Xls")
            gstrImgDirNm = IniDir("IMG", "Image")
            gstrMyTmpDirNm = IniDir("TMP", "Tmp")
            gstrMyLogDirNm = IniDir("LOG", "Log")
            gstrHIN_GAZO_DIR = gstrImgDirNm
            ' Only the temporary and log folders are created; the Excel and image folders are used
            ' as configured. The log folder has to exist before the new connection is given it.
            IO.Directory.CreateDirectory(gstrMyTmpDirNm)
            IO.Directory.CreateDirectory(gstrMyLogDirNm)

            gcnnMain = New Com01
            gcnnMain.m_logDir = gstrMyLogDirNm
            ' OrElse means Open is tried only after the connection string was read from
            ' FkHanbai.udl; either failure ends start-up with the connection's own message
            ' appended.
            If gcnnMain.SetConnectionString("", IO.Path.Combine(gstrExeDirNm, "FkHanbai.udl")) <> Com01Def.Com01Err.Ok OrElse
               gcnnMain.Open() <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "データベースに接続できません。" & vbNewLine & gcnnMain.ErrorMessage
                Return -1
            End If

            Dim ds As New DataSet
            ' Anything but Ok fails here, including Inv (no row), so an unknown company code stops
            ' start-up; Ok means a row came back, which the Rows(0) reads below rely on.
            If gcnnMain.ExecuteAdapterPrm("SELECT KAISYA_NM, KAISYA_RM FROM M02_KAISYA WHERE KAISYA_CD = @KAISYA_CD", ds, "@KAISYA_CD", gstrKaiCd) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "会社コード[" & gstrKaiCd & "]が会社マスタにありません。" & vbNewLine & gcnnMain.ErrorMessage
                Return -1
            End If
            gstrKaiMei = ds.Tables(0).Rows(0)("KAISYA_NM").ToString.Trim
            gstrKaiRyk = ds.Tables(0).Rows(0)("KAISYA_RM").ToString.Trim

            ds = New DataSet
            ' The LEFT JOIN keeps a user whose department has no M28_BUKA row; JIGYOU_CD then
            ' reads as DBNull and becomes an empty string.
            Dim rc As Com01Def.Com01Err = gcnnMain.ExecuteAdapterPrm(
                "SELECT M29.TAN_NM, M29.BUKA_CD, M29.YAKU, M28.JIGYOU_CD FROM M29_TANTO M29 " &
                "LEFT JOIN M28_BUKA M28 ON M28.KAISYA_CD = M29.KAISYA_CD AND M28.BUKA_CD = M29.BUKA_CD " &
                "WHERE M29.KAISYA_CD = @KAISYA_CD AND M29.TAN_CD = @TAN_CD", ds, "@KAISYA_CD", gstrKaiCd, "@TAN_CD", gstrInpMan)
            Dim strTanNm As String = ""
            If rc = Com01Def.Com01Err.Ok Then
                With ds.Tables(0).Rows(0)
                    strTanNm = .Item("TAN_NM").ToString.Trim
                    gstrInpBuka = .Item("BUKA_CD").ToString.Trim
                    gstrInpYaku = .Item("YAKU").ToString.Trim
                    gstrInpJigyou = .Item("JIGYOU_CD").ToString.Trim
                End With
            ElseIf rc < 0 OrElse gstrInpMan <> C_ADMIN Then
                PO_ErrMsg = "担当者コード[" & gstrInpMan & "]が担当者マスタにありません。" & vbNewLine & gcnnMain.ErrorMessage
                Return -1
            End If
            gstrFormCaption = gstrKaiMei & "　" & strTanNm

            ds = New DataSet
            ' The program name is optional: when C12_PROGRAM has no row, gstrPgNm keeps its old
            ' value and start-up goes on.
            If gcnnMain.ExecuteAdapterPrm("SELECT PG_NM FROM C12_PROGRAM WHERE KAISYA_CD = @KAISYA_CD AND PG_ID = @PG_ID", ds, "@KAISYA_CD", gstrKaiCd, "@PG_ID", gstrPgID) = Com01Def.Com01Err.Ok Then
                gstrPgNm = ds.Tables(0).Rows(0)("PG_NM").ToString.Trim
            End If
            ' Order matters: permissions and running info need the open connection and the company
            ' code, and the settlement-date fallback reads gunyKESSAN_MD, which
            ' FK01_GetUnyoInfoComm loads.
            If FK01_GetKengen(gstrPgID, gstrInpMan, m_Kengen, PO_ErrMsg) < 0 Then Return -1
            If FK01_GetUnyoInfoComm(PO_ErrMsg) < 0 Then Return -1
            FK01_CalcKessanYmd(Ymd(Today), gstrSetlYmd)

            Try
                ' Any exception here is caught so a printer problem never stops start-up; the name
                ' is then empty.
                gstrDefaultPrinterNm = New Drawing.Printing.PrinterSettings().PrinterName
            Catch ex As Exception
                gstrDefaultPrinterNm = ""
            End Try
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message
            Return FUNCTION_ERROR
        End Try
    End Function

    ''' <summary>
    ''' Falls back to the default folder name when the key is missing, unreadable or blank.
    ''' Path.Combine returns the value itself when it is an absolute path, so the ini can point
    ''' outside the exe folder; a missing LOG key gives the Log folder beside the exe.
    ''' </summary>
    Private Function IniDir(ByVal PI_Key As String, ByVal PI_Default As String) As String
        Dim strVal As String = ""
        If Com05.Com05_IniGet(gstrMyIniFullPath, "FOLDER", PI_Key, strVal) <> 0 OrElse strVal.Trim = "" Then strVal = PI_Default
        Return IO.Path.Combine(gstrExeDirNm, strVal.Trim)
    End Function

    ''' <summary>Removes this program's entry from C14_ACTIVE_PG and closes the connection.</summary>
    Public Sub FK01_Finalize()
        ' Returns quietly when start-up failed before the connection existed. The result and
        ' message of the C14_ACTIVE_PG delete are discarded, so the connection is closed either
        ' way.
        If gcnnMain Is Nothing Then Return
        FK01_FncClear_PGID(gstrPgID, "")
        gcnnMain.Close()
    End Sub
#End Region

#Region " 運用設定 "
    ''' <summary>Loads the shared C15_UNYO rows (PG_ID = '', TAN_CD = '') into the guny/gKeta/gstr variables named after UNYO_KEY.</summary>
    Public Function FK01_GetUnyoInfoComm(ByRef PO_ErrMsg As String) As Integer
        Dim lst As New List(Of gtypUnyoInfo)
        ' No C15_UNYO rows gives 15, which is not negative, so the loop runs over an empty list
        ' and every default stays.
        If FK01_GetUnyoInfo("", "", "", lst, PO_ErrMsg) < 0 Then Return FUNCTION_ERROR
        ' A VB module compiles to a type with Shared fields, so its Public fields can be found by
        ' name and written with SetValue(Nothing, ...).
        Dim t As Type = GetType(FK01)
        For Each u As gtypUnyoInfo In lst
            If u.UNYO_KEY = "WR_OPTION" Then u.UNYO_KEY = "WEB_REPORT_OPTION" ' C15 saves the WebReport option as WR_OPTION
            ' Lookup order is guny, then gKeta, then gstr, and GetField is case-sensitive: ZEI_CD
            ' sets gunyZEI_CD, TANKA_SYOSU_DISP sets gKetaTANKA_SYOSU_DISP, HIN_BNR1 sets
            ' gstrHIN_BNR1. Since gstr also prefixes the start-up globals, a key named like one of
            ' them (KaiCd) would replace it.
            Dim f As Reflection.FieldInfo = If(t.GetField("guny" & u.UNYO_KEY), If(t.GetField("gKeta" & u.UNYO_KEY), t.GetField("gstr" & u.UNYO_KEY)))
            ' Keys without a matching field are skipped, and so are Const fields, which SetValue
            ' cannot write.
            If f Is Nothing OrElse f.IsLiteral Then Continue For
            Dim v As String = If(u.UNYO_VAL, "").Trim
            If f.FieldType Is GetType(String) Then
                f.SetValue(Nothing, v)
            ElseIf f.FieldType Is GetType(Boolean) Then
                f.SetValue(Nothing, v = "1")
            Else
                ' Val reads the leading number and ignores the rest, and CInt rounds: "1.5"
                ' becomes 2, "3abc" 3 and "" 0. Every other field type receives this Integer, so a
                ' new field of another type, such as Decimal, would make SetValue throw.
                f.SetValue(Nothing, If(f.FieldType.IsEnum, [Enum].ToObject(f.FieldType, CInt(Val(v))), CInt(Val(v))))
            End If
        Next
        ' Rebuilt from the decimal places just loaded: 2 gives "#,##0.00", and 0 or a negative
        ' gives "#,##0".
        gstrFmtTankaSyosuDisp = NumFmt(gKetaTANKA_SYOSU_DISP)
        gstrFmtSurSyosuDisp = NumFmt(gKetaSUR_SYOSU_DISP)
        gstrFmtJurSyosuDisp = NumFmt(gKetaJUR_SYOSU_DISP)
        Return 0
    End Function

    Private Function NumFmt(ByVal PI_Keta As Integer) As String
        Return "#,##0" & If(PI_Keta > 0, "." & New String("0"c, PI_Keta), "")
    End Function

    ''' <summary>Reads the C15_UNYO rows of one program and user (all keys when PI_Key is empty).</summary>
    Public Function FK01_GetUnyoInfo(ByVal PI_PgId As String, ByVal PI_TanCd As String, ByVal PI_Key As String,
                                     ByRef PO_List As List(Of gtypUnyoInfo), ByRef PO_ErrMsg As String) As Integer
        Dim ds As New DataSet
        ' An empty PI_Key matches every key through the @UNYO_KEY = '' test, and rows come ordered
        ' by UNYO_KEY. PG_ID and TAN_CD must match exactly, so the shared rows are read with both
        ' empty.
        Dim rc As Com01Def.Com01Err = gcnnMain.ExecuteAdapterPrm(
            "SELECT PG_ID, TAN_CD, UNYO_KEY, KEY_NM, UNYO_VAL, HENKO_OK, HYOJI_OK, BIKOU_1, BIKOU_2, BIKOU_3 FROM C15_UNYO " &
            "WHERE KAISYA_CD = @KAISYA_CD AND PG_ID = @PG_ID AND TAN_CD = @TAN_CD AND (@UNYO_KEY = '' OR UNYO_KEY = @UNYO_KEY) ORDER BY UNYO_KEY",
            ds, "@KAISYA_CD", gstrKaiCd, "@PG_ID", PI_PgId, "@TAN_CD", PI_TanCd, "@UNYO_KEY", PI_Key)
        ' The list is emptied before the result is checked, so on an error or no rows the caller
        ' gets an empty list rather than stale entries.
        If PO_List Is Nothing Then PO_List = New List(Of gtypUnyoInfo)
        PO_List.Clear()
        If rc < 0 Then
            PO_ErrMsg = "運用設定の取得に失敗しました。" & vbNewLine & gcnnMain.ErrorMessage
            Return FUNCTION_ERROR
        End If
        If rc = Com01Def.Com01Err.Inv Then Return FK01_Err.ERR_RECORDData
        For Each dr As DataRow In ds.Tables(0).Rows
            Dim u As New gtypUnyoInfo
            ' Codes and keys are trimmed, while KEY_NM, UNYO_VAL and the notes are kept as stored;
            ' each flag is true for any non-zero number, and an empty or NULL value reads as 0,
            ' false.
            u.SetItem(dr("TAN_CD").ToString.Trim, dr("PG_ID").ToString.Trim, dr("UNYO_KEY").ToString.Trim, dr("KEY_NM").ToString, dr("UNYO_VAL").ToString,
                      Val(dr("HENKO_OK").ToString) <> 0, Val(dr("HYOJI_OK").ToString) <> 0, dr("BIKOU_1").ToString, dr("BIKOU_2").ToString, dr("BIKOU_3").ToString)
            PO_List.Add(u)
        Next
        Return 0
    End Function

    ''' <summary>Customer FAQ search address: the FAQ_URL running setting with {0} the FAQ version and {1} the user ID.</summary>
    Public Function GetFAQ_Url(ByVal PI_VerNo As String, ByVal PI_UserId As String) As String
        Dim strUrl As String = ""
        ' Errors and a missing row are ignored: strUrl stays empty and so does the result. A
        ' stored value with an index above {1} or an unbalanced brace makes String.Format throw.
        FK01_GetUnyoInfoOne("", "", "FAQ_URL", strUrl, "")
        Return String.Format(strUrl, PI_VerNo, PI_UserId)
    End Function

    Public Function FK01_GetUnyoInfoOne(ByVal PI_PgId As String, ByVal PI_TanCd As String, ByVal PI_Key As String, ByRef PO_Val As String, ByRef PO_ErrMsg As String,
                                        Optional ByVal PI_Dummy1 As String = "", Optional ByVal PI_Dummy2 As String = "", Optional ByVal PI_Dummy3 As String = "") As Integer
        Dim lst As New List(Of gtypUnyoInfo)
        Dim rtn As Integer = FK01_GetUnyoInfo(PI_PgId, PI_TanCd, PI_Key, lst, PO_ErrMsg)
        ' Only the first row's value is returned; on 15 or an error PO_Val keeps whatever the
        ' caller put in it.
        If rtn = 0 Then PO_Val = lst(0).UNYO_VAL
        Return rtn
    End Function

    ''' <summary>Writes one C15_UNYO row (update, or insert when missing).</summary>
    Public Function FK01_WriteUnyoInfo(ByRef PI_PgId As String, ByRef PI_TanCd As String, ByRef PI_Key As String, ByRef PI_Val As String, Optional ByRef PO_ErrMsg As String = "",
                                       Optional ByVal PI_HenkoOk As Boolean = True, Optional ByVal PI_HyojiOk As Boolean = True,
                                       Optional ByVal PI_Bikou1 As String = "", Optional ByVal PI_Bikou2 As String = "",
                                       Optional ByVal PI_Bikou3 As String = "", Optional ByVal PI_KaisyaCd As String = "") As Integer
        Dim u As New gtypUnyoInfo
        ' KEY_NM is passed empty: the UPDATE path never touches KEY_NM, and a newly inserted row
        ' gets an empty KEY_NM and CAPTION. None of the ByRef parameters is changed here.
        u.SetItem(PI_TanCd, PI_PgId, PI_Key, "", PI_Val, PI_HenkoOk, PI_HyojiOk, PI_Bikou1, PI_Bikou2, PI_Bikou3)
        Return FK01_WriteUnyoInfo(u, PO_ErrMsg, PI_KaisyaCd)
    End Function

    Public Function FK01_WriteUnyoInfo(ByVal PI_Unyo As gtypUnyoInfo, ByRef PO_ErrMsg As String, Optional ByVal PI_KaisyaCd As String = "") As Integer
        Dim cnt As Integer = 0
        ' Name/value pairs for RunSqlPrm: Nothing strings become "", the flags 1 or 0, an empty
        ' PI_KaisyaCd means the signed-in company, and MNT_YMD is the server's time. The same
        ' array serves both statements.
        Dim prm() As Object = {"@KAISYA_CD", If(PI_KaisyaCd = "", gstrKaiCd, PI_KaisyaCd), "@PG_ID", If(PI_Unyo.PGID, ""), "@TAN_CD", If(PI_Unyo.TAN_CD, ""), "@UNYO_KEY", If(PI_Unyo.UNYO_KEY, ""),
                               "@KEY_NM", If(PI_Unyo.KEY_NM, ""), "@UNYO_VAL", If(PI_Unyo.UNYO_VAL, ""), "@HENKO_OK", If(PI_Unyo.HENKO_OK, 1, 0), "@HYOJI_OK", If(PI_Unyo.HYOJI_OK, 1, 0),
                               "@BIKOU_1", If(PI_Unyo.BIKOU_1, ""), "@BIKOU_2", If(PI_Unyo.BIKOU_2, ""), "@BIKOU_3", If(PI_Unyo.BIKOU_3, ""),
                               "@MNT_YMD", gcnnMain.GetSvrTime(False), "@INPMAN", gstrInpMan}
        ' Only the value, the notes and the audit columns are updated; the name and the
        ' HENKO_OK/HYOJI_OK flags are written only when the row is first inserted. CNTER counts
        ' the writes.
        Dim rc As Com01Def.Com01Err = gcnnMain.RunSqlPrm(
            "UPDATE C15_UNYO SET UNYO_VAL = @UNYO_VAL, BIKOU_1 = @BIKOU_1, BIKOU_2 = @BIKOU_2, BIKOU_3 = @BIKOU_3, MNT_YMD = @MNT_YMD, INPMAN = @INPMAN, CNTER = CNTER + 1 " &
            "WHERE KAISYA_CD = @KAISYA_CD AND PG_ID = @PG_ID AND TAN_CD = @TAN_CD AND UNYO_KEY = @UNYO_KEY", cnt, prm)
        ' cnt = 0 after a successful UPDATE means the row does not exist yet; the INSERT then
        ' starts CNTER at 1 and copies KEY_NM into CAPTION as well.
        If rc = Com01Def.Com01Err.Ok AndAlso cnt = 0 Then
            rc = gcnnMain.RunSqlPrm(
                "INSERT INTO C15_UNYO (KAISYA_CD, PG_ID, TAN_CD, UNYO_KEY, KEY_NM, CAPTION, UNYO_VAL, HENKO_OK, HYOJI_OK, BIKOU_1, BIKOU_2, BIKOU_3, MNT_YMD, INPMAN, CNTER) " &
                "VALUES (@KAISYA_CD, @PG_ID, @TAN_CD, @UNYO_KEY, @KEY_NM, @KEY_NM, @UNYO_VAL, @HENKO_OK, @HYOJI_OK, @BIKOU_1, @BIKOU_2, @BIKOU_3, @MNT_YMD, @INPMAN, 1)", cnt, prm)
        End If
        If rc <> Com01Def.Com01Err.Ok Then
            PO_ErrMsg = "運用設定の書込みに失敗しました。" & vbNewLine & gcnnMain.ErrorMessage
            Return FUNCTION_ERROR
        End If
        Return 0
    End Function
#End Region

#Region " 権限 "
    ''' <summary>KYOKA_KBN of a program for a user: M30_KENGEN, else the program's default in C12_PROGRAM; the administrator has all rights.</summary>
    Public Function FK01_GetKengen(ByVal PI_PgId As String, ByVal PI_TanCd As String, ByRef PO_KyokaKbn As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Starts at 0 so an error or a missing row leaves the user with no rights.
        PO_KyokaKbn = 0
        If PI_TanCd = C_ADMIN Then
            PO_KyokaKbn = C_KENGEN_ALL
            Return 0
        End If
        Dim ds As New DataSet
        ' ISNULL prefers the user's own M30_KENGEN row and falls back to the program's default in
        ' C12_PROGRAM; when both are missing the single result is NULL and the bits stay 0.
        Dim rc As Com01Def.Com01Err = gcnnMain.ExecuteAdapterPrm(
            "SELECT ISNULL((SELECT KYOKA_KBN FROM M30_KENGEN WHERE KAISYA_CD = @KAISYA_CD AND TAN_CD = @TAN_CD AND PG_ID = @PG_ID), " &
            "(SELECT KYOKA_KBN FROM C12_PROGRAM WHERE KAISYA_CD = @KAISYA_CD AND PG_ID = @PG_ID)) AS KYOKA_KBN",
            ds, "@KAISYA_CD", gstrKaiCd, "@TAN_CD", PI_TanCd, "@PG_ID", PI_PgId)
        If rc < 0 Then
            PO_ErrMsg = "権限の取得に失敗しました。" & vbNewLine & gcnnMain.ErrorMessage
            Return FUNCTION_ERROR
        End If
        If rc = Com01Def.Com01Err.Ok AndAlso Not IsDBNull(ds.Tables(0).Rows(0)(0)) Then PO_KyokaKbn = CInt(ds.Tables(0).Rows(0)(0))
        Return 0
    End Function

    ''' <summary>PI_KyokaKbn = -1 means the running program's own permission.</summary>
    Private Function HasKengen(ByVal PI_KyokaKbn As Integer, ByVal PI_Bit As Integer) As Boolean
        ' Bitwise test: with KYOKA_KBN 5 (1 + 4), bit 4 gives 5 And 4 = 4, True, while bit 2 gives
        ' 0, False.
        Return ((If(PI_KyokaKbn = -1, m_Kengen, PI_KyokaKbn)) And PI_Bit) <> 0
    End Function

    Public Function FK01_Kengen_CanUse(ByVal PI_KyokaKbn As Integer) As Boolean
        ' Tests against the 127 mask, so any one of the seven bits counts as usable and 0 gives
        ' False; for example 16 (execute only) And 127 = 16, True.
        Return HasKengen(PI_KyokaKbn, C_KENGEN_ALL)
    End Function
    Public Function FK01_Kengen_CanSyokai(ByVal PI_KyokaKbn As Integer) As Boolean
        Return HasKengen(PI_KyokaKbn, 1)
    End Function
    Public Function FK01_Kengen_CanAdd(ByVal PI_KyokaKbn As Integer) As Boolean
        Return HasKengen(PI_KyokaKbn, 2)
    End Function
    Public Function FK01_Kengen_CanEdit(ByVal PI_KyokaKbn As Integer) As Boolean
        Return HasKengen(PI_KyokaKbn, 4)
    End Function
    Public Function FK01_Kengen_CanDelete(ByVal PI_KyokaKbn As Integer) As Boolean
        Return HasKengen(PI_KyokaKbn, 8)
    End Function
    Public Function FK01_Kengen_CanExecute(ByVal PI_KyokaKbn As Integer) As Boolean
        Return HasKengen(PI_KyokaKbn, 16)
    End Function
    Public Function FK01_Kengen_CanSyukka(ByVal PI_KyokaKbn As Integer) As Boolean
        Return HasKengen(PI_KyokaKbn, 32)
    End Function
    Public Function FK01_Kengen_CanSyukkaCancel(ByVal PI_KyokaKbn As Integer) As Boolean
        Return HasKengen(PI_KyokaKbn, 64)
    End Function
#End Region

#Region " 起動中プログラム（C14_ACTIVE_PG） "
    ''' <summary>Registers PI_PgId for this terminal; returns 1 with the holder's terminal and name when another terminal holds it.</summary>
    Public Function FK01_FncEntry_PGID(ByVal PI_PgId As String, ByRef PO_TanId As String, ByRef PO_TanNm As String, ByRef PO_ErrMsg As String, ByRef PI_Option As Boolean) As Integer
        Dim ds As New DataSet
        ' Looks only for rows of this program held by other terminals, so a row this terminal left
        ' from an earlier run does not block start-up.
        Dim rc As Com01Def.Com01Err = gcnnMain.ExecuteAdapterPrm("SELECT TANID, TAN_NM FROM C14_ACTIVE_PG WHERE KAISYA_CD = @KAISYA_CD AND PG_ID = @PG_ID AND TANID <> @TANID",
                                                               ds, "@KAISYA_CD", gstrKaiCd, "@PG_ID", PI_PgId, "@TANID", gstrTanmatu)
        ' Another terminal holds the program: 1 is returned with the first holder found, and
        ' nothing is written.
        If rc = Com01Def.Com01Err.Ok Then
            PO_TanId = ds.Tables(0).Rows(0)("TANID").ToString.Trim
            PO_TanNm = ds.Tables(0).Rows(0)("TAN_NM").ToString.Trim
            Return 1
        End If
        ' Otherwise, in this order and stopping at the first failure: the select must not have
        ' failed, this terminal's old row is deleted, and a fresh row is inserted with HWND 0
        ' (started, not shown) until FK01_UpdateActivePG stores the handle.
        If rc < 0 OrElse FK01_FncClear_PGID(PI_PgId, PO_ErrMsg) < 0 OrElse
           gcnnMain.RunSqlPrm("INSERT INTO C14_ACTIVE_PG (KAISYA_CD, PG_ID, TANID, TAN_NM, TAN_CD, HWND) VALUES (@KAISYA_CD, @PG_ID, @TANID, @TAN_NM, @TAN_CD, 0)", 0,
                              "@KAISYA_CD", gstrKaiCd, "@PG_ID", PI_PgId, "@TANID", gstrTanmatu, "@TAN_NM", gstrTanmatuName, "@TAN_CD", gstrInpMan) <> Com01Def.Com01Err.Ok Then
            PO_ErrMsg = "起動プログラムの登録に失敗しました。" & vbNewLine & gcnnMain.ErrorMessage
            Return FUNCTION_ERROR
        End If
        Return 0
    End Function

    Public Function FK01_FncClear_PGID(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        ' Deletes only this terminal's row, so other terminals' entries for the same program stay;
        ' deleting nothing still counts as success.
        If gcnnMain.RunSqlPrm("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @KAISYA_CD AND PG_ID = @PG_ID AND TANID = @TANID", 0,
                              "@KAISYA_CD", gstrKaiCd, "@PG_ID", PI_PgId, "@TANID", gstrTanmatu) <> Com01Def.Com01Err.Ok Then
            PO_ErrMsg = "起動プログラムの削除に失敗しました。" & vbNewLine & gcnnMain.ErrorMessage
            Return FUNCTION_ERROR
        End If
        Return 0
    End Function

    ''' <summary>Stores the window handle of PI_PgId on this terminal.</summary>
    Public Function FK01_UpdateActivePG(ByVal PI_PgId As String, ByVal PI_Hwnd As IntPtr, ByRef PO_ErrMsg As String) As Integer
        Dim cnt As Integer = 0
        ' The handle is stored as Int64 so 64-bit handles fit; TAN_NM and TAN_CD are refreshed
        ' too, and a missing row is inserted.
        Dim prm() As Object = {"@KAISYA_CD", gstrKaiCd, "@PG_ID", PI_PgId, "@TANID", gstrTanmatu, "@TAN_NM", gstrTanmatuName, "@TAN_CD", gstrInpMan, "@HWND", PI_Hwnd.ToInt64}
        Dim rc As Com01Def.Com01Err = gcnnMain.RunSqlPrm("UPDATE C14_ACTIVE_PG SET HWND = @HWND, TAN_NM = @TAN_NM, TAN_CD = @TAN_CD WHERE KAISYA_CD = @KAISYA_CD AND PG_ID = @PG_ID AND TANID = @TANID", cnt, prm)
        If rc = Com01Def.Com01Err.Ok AndAlso cnt = 0 Then
            rc = gcnnMain.RunSqlPrm("INSERT INTO C14_ACTIVE_PG (KAISYA_CD, PG_ID, TANID, TAN_NM, TAN_CD, HWND) VALUES (@KAISYA_CD, @PG_ID, @TANID, @TAN_NM, @TAN_CD, @HWND)", cnt, prm)
        End If
        If rc <> Com01Def.Com01Err.Ok Then
            PO_ErrMsg = "起動プログラムの更新に失敗しました。" & vbNewLine & gcnnMain.ErrorMessage
            Return FUNCTION_ERROR
        End If
        Return 0
    End Function

    ''' <summary>Returns 15 with its window handle when PI_PgId is shown on this terminal, 0 when not.</summary>
    Public Function FK01_FncCheckHyojiPG(ByVal PI_PgId As String, ByRef PO_Hwnd As IntPtr, ByRef PO_ErrMsg As String) As Integer
        Dim ds As New DataSet
        ' An empty ID asks for any other program of this terminal: shown (15) before merely started (PG_Kidou).
        Dim rc As Com01Def.Com01Err = gcnnMain.ExecuteAdapterPrm("SELECT HWND FROM C14_ACTIVE_PG WHERE KAISYA_CD = @KAISYA_CD AND TANID = @TANID AND " &
                                                               If(PI_PgId = "", "PG_ID <> @SELF ORDER BY HWND DESC", "HWND <> 0 AND PG_ID = @PG_ID"),
                                                               ds, "@KAISYA_CD", gstrKaiCd, "@PG_ID", PI_PgId, "@TANID", gstrTanmatu, "@SELF", gstrPgID)
        If rc < 0 Then
            PO_ErrMsg = "起動プログラムの確認に失敗しました。" & vbNewLine & gcnnMain.ErrorMessage
            Return FUNCTION_ERROR
        End If
        ' No row means the program is not running on this terminal.
        If rc = Com01Def.Com01Err.Inv Then Return 0
        ' Only the first row is read; with an empty ID the rows come HWND DESC, so a program with
        ' a window handle is found before one with handle 0.
        PO_Hwnd = New IntPtr(CLng(ds.Tables(0).Rows(0)("HWND")))
        ' Handle 0 means started but not yet shown and gives PG_Kidou, and any other handle gives
        ' 15. A specific ID is queried with HWND <> 0, so for it only 0 or 15 can come back.
        Return If(PO_Hwnd = IntPtr.Zero, FKDef.genmKidoSts.PG_Kidou, FK01_Err.ERR_RECORDData)
    End Function

    Private Declare Function SetForegroundWindow Lib "user32" (ByVal hWnd As IntPtr) As Boolean
    Private Declare Function ShowWindow Lib "user32" (ByVal hWnd As IntPtr, ByVal nCmdShow As Integer) As Boolean
    Private Declare Function IsIconic Lib "user32" (ByVal hWnd As IntPtr) As Boolean

    ''' <summary>Brings the window to the front, restoring it when minimised.</summary>
    Public Function FK01_FncToTopGamen(ByRef PI_Hwnd As IntPtr, Optional ByRef PO_ErrMsg As String = "") As Integer
        Try
            ' Control.FromHandle finds only windows created in this process; a window of another
            ' FkHb program gives Nothing and goes through the Win32 calls below.
            Dim frm As Form = TryCast(Control.FromHandle(PI_Hwnd), Form)
            If frm IsNot Nothing Then
                If frm.WindowState = FormWindowState.Minimized Then frm.WindowState = FormWindowState.Normal
                frm.Activate()
            Else
                ' 9 is SW_RESTORE, which restores a minimised window before it is brought forward.
                ' The Win32 return values are not checked, so 0 here only means no exception
                ' occurred.
                If IsIconic(PI_Hwnd) Then ShowWindow(PI_Hwnd, 9)
                SetForegroundWindow(PI_Hwnd)
            End If
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message
            Return FUNCTION_ERROR
        End Try
    End Function

    Public Function FK01_FncToTopGamenEx(ByRef PI_Hwnd As IntPtr, ByRef PO_ErrMsg As String) As Integer
        ' Same behaviour as FK01_FncToTopGamen; only the error message argument is required here.
        Return FK01_FncToTopGamen(PI_Hwnd, PO_ErrMsg)
    End Function

    ''' <summary>Starts FkHb_&lt;PG_ID&gt;.exe with the standard arguments, or brings it to the front when already shown here.</summary>
    Public Sub FK01_OpenPg(ByVal PI_PgId As String)
        Dim strMsg As String = ""
        Dim hwnd As IntPtr
        ' 15: already shown on this terminal, so it is brought forward; 0: not running here, so it
        ' is started; a negative result shows the message. Any other result, such as PG_Kidou,
        ' does nothing.
        Dim rtn As Integer = FK01_FncCheckHyojiPG(PI_PgId, hwnd, strMsg)
        If rtn = FK01_Err.ERR_RECORDData Then
            rtn = FK01_FncToTopGamen(hwnd, strMsg)
        ElseIf rtn = 0 Then
            Try
                ' Each value is quoted so names with spaces stay one argument; the order company,
                ' user, terminal, terminal name matches what FK01_Initialize reads from index 1 on
                ' in the new process.
                Process.Start(IO.Path.Combine(gstrExeDirNm, "FkHb_" & PI_PgId & ".exe"),
                              """" & gstrKaiCd & """ """ & gstrInpMan & """ """ & gstrTanmatu & """ """ & gstrTanmatuName & """")
            Catch ex As Exception
                strMsg = "プログラムの起動に失敗しました。" & vbNewLine & ex.Message
                rtn = FUNCTION_ERROR
            End Try
        End If
        If rtn < 0 Then MessageBox.Show(strMsg, gstrPgNm, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>Fills the title menu with the programs this user may use; each item's Tag is its PG_ID (FK01_OpenPg).</summary>
    Public Sub FK01_SetTitleMenu(ByVal PI_Menu As MenuStrip)
        Dim ds As New DataSet
        Dim mnu As New ToolStripMenuItem("メニュー(&M)")
        ' Lists only programs with SIYO_KBN = 1, with the user's M30_KENGEN bits overriding the
        ' program default; if the query fails, the menu still gets its empty top item.
        If gcnnMain.ExecuteAdapterPrm(
            "SELECT P.PG_ID, P.PG_NM, ISNULL(K.KYOKA_KBN, P.KYOKA_KBN) AS KYOKA_KBN FROM C12_PROGRAM P " &
            "LEFT JOIN M30_KENGEN K ON K.KAISYA_CD = P.KAISYA_CD AND K.PG_ID = P.PG_ID AND K.TAN_CD = @TAN_CD " &
            "WHERE P.KAISYA_CD = @KAISYA_CD AND P.SIYO_KBN = 1 ORDER BY P.PG_ID", ds, "@KAISYA_CD", gstrKaiCd, "@TAN_CD", gstrInpMan) = Com01Def.Com01Err.Ok Then
            For Each dr As DataRow In ds.Tables(0).Rows
                ' A NULL KYOKA_KBN reads as 0 through Val and hides the item; the administrator
                ' sees every listed program regardless.
                If gstrInpMan = C_ADMIN OrElse FK01_Kengen_CanUse(CInt(Val(dr("KYOKA_KBN").ToString))) Then
                    Dim itm As New ToolStripMenuItem(dr("PG_NM").ToString.Trim)
                    itm.Tag = dr("PG_ID").ToString.Trim
                    mnu.DropDownItems.Add(itm)
                End If
            Next
        End If
        ' Existing items are cleared first, so calling this again does not duplicate the menu.
        PI_Menu.Items.Clear()
        PI_Menu.Items.Add(mnu)
        PI_Menu.Visible = True
    End Sub

    Public Sub FK01_SetMenuItemEnable(ByVal PI_Menu As MenuStrip, ByVal PI_Text As String, ByVal PI_Enabled As Boolean)
        ' Walks every level of the menu with an explicit stack; every item whose Text equals
        ' PI_Text exactly, including any & mnemonic, is changed, not just the first.
        Dim stack As New Stack(Of ToolStripItem)(PI_Menu.Items.Cast(Of ToolStripItem))
        While stack.Count > 0
            Dim itm As ToolStripItem = stack.Pop()
            If itm.Text = PI_Text Then itm.Enabled = PI_Enabled
            If TypeOf itm Is ToolStripMenuItem Then
                For Each c As ToolStripItem In CType(itm, ToolStripMenuItem).DropDownItems
                    stack.Push(c)
                Next
            End If
        End While
    End Sub
#End Region

#Region " ログ・プリンタ "
    ''' <summary>Writes one row of the operation log (C16_OPERATION_LOG).</summary>
    Public Function FK01_WriteOpeLog(ByVal PI_OpeKbn As String, ByVal PI_Detail As String) As Integer
        If gcnnMain Is Nothing Then Return FUNCTION_ERROR
        ' OPE_DATE comes from the server clock, so entries from different terminals share one time
        ' base; a failed insert goes to the run log file instead of raising.
        If gcnnMain.RunSqlPrm("INSERT INTO C16_OPERATION_LOG (OPE_DATE, TAN_CD, MENU_NM, OPE_KBN, OPE_DETAIL, CLIENT_NAME, COM_NAME, KAISYA_CD, PG_ID, TANID) " &
                              "VALUES (@OPE_DATE, @TAN_CD, @MENU_NM, @OPE_KBN, @OPE_DETAIL, @CLIENT_NAME, @COM_NAME, @KAISYA_CD, @PG_ID, @TANID)", 0,
                              "@OPE_DATE", gcnnMain.GetSvrTime(False), "@TAN_CD", gstrInpMan, "@MENU_NM", gstrPgNm, "@OPE_KBN", PI_OpeKbn, "@OPE_DETAIL", PI_Detail,
                              "@CLIENT_NAME", gstrTanmatuName, "@COM_NAME", Environment.MachineName, "@KAISYA_CD", gstrKaiCd, "@PG_ID", gstrPgID, "@TANID", gstrTanmatu) <> Com01Def.Com01Err.Ok Then
            FK01_WriteJikkoLog("操作ログの書込みに失敗しました " & gcnnMain.ErrorMessage)
            Return FUNCTION_ERROR
        End If
        Return 0
    End Function

    ''' <summary>Appends a line to the program's run log in gstrMyLogDirNm.</summary>
    Public Sub FK01_WriteJikkoLog(ByVal PI_Msg As String)
        Try
            ' One file per program and local day, named FkHb_<PG_ID>_<yyyyMMdd>.log; before
            ' FK01_Initialize sets the log folder, the path has no folder and resolves against the
            ' current directory. Any write error is swallowed so logging never stops the caller.
            IO.File.AppendAllText(IO.Path.Combine(gstrMyLogDirNm, "FkHb_" & gstrPgID & "_" & Now.ToString("yyyyMMdd") & ".log"),
                                  Now.ToString("yyyy/MM/dd HH:mm:ss") & " " & gstrTanmatu & " " & gstrInpMan & " " & PI_Msg & vbCrLf)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Auto marshals the name as Unicode and binds the wide entry point on Windows NT systems.
    ''' </summary>
    Private Declare Auto Function SetDefaultPrinter Lib "winspool.drv" (ByVal pszPrinter As String) As Boolean

    Public Function FK01_SetDefaultPrinter(ByVal PI_PrinterNm As String) As Integer
        ' A blank or Nothing name is treated as nothing to do and returns success.
        If Trim(PI_PrinterNm) = "" Then Return 0
        Try
            Return If(SetDefaultPrinter(PI_PrinterNm), 0, FUNCTION_ERROR)
        Catch ex As Exception
            Return FUNCTION_ERROR
        End Try
    End Function
#End Region

#Region " 採番（C03_SAIBANOYA） "
    ''' <summary>
    ''' Next DATA_NO (and DEN_NO when PI_GetDenNo) of a slip kind. PI_Update writes them back
    ''' (inside the caller's transaction); otherwise the numbers are only read.
    ''' </summary>
    Private Function Saiban(ByVal PI_Update As Boolean, ByVal PI_DenBnrCd As String, ByVal PI_GetDenNo As Boolean, ByRef PO_SaibanHou As FKDef.genmSaibanHou,
                            ByRef PO_DataNo As Integer, ByRef PO_DenNo As Integer, ByRef PO_ErrMsg As String, ByRef PO_MinNo As Integer, ByRef PO_MaxNo As Integer) As Integer
        Dim ds As New DataSet
        Dim rc As Com01Def.Com01Err = gcnnMain.ExecuteAdapterPrm("SELECT SAIBANHOU, DATA_NO, DEN_NO, MIN_NO, MAX_NO FROM C03_SAIBANOYA WHERE KAISYA_CD = @KAISYA_CD AND DEN_BNR_CD = @DEN_BNR_CD",
                                                               ds, "@KAISYA_CD", gstrKaiCd, "@DEN_BNR_CD", PI_DenBnrCd)
        ' Any result but Ok, including Inv for a slip kind without a C03_SAIBANOYA row, is an
        ' error.
        If rc <> Com01Def.Com01Err.Ok Then
            PO_ErrMsg = "採番管理[" & PI_DenBnrCd & "]の取得に失敗しました。" & vbNewLine & gcnnMain.ErrorMessage
            Return FUNCTION_ERROR
        End If
        With ds.Tables(0).Rows(0)
            PO_SaibanHou = CType(CInt(.Item("SAIBANHOU")), FKDef.genmSaibanHou)
            PO_MinNo = CInt(.Item("MIN_NO"))
            PO_MaxNo = CInt(.Item("MAX_NO"))
            ' DATA_NO always advances by one; DEN_NO advances only when PI_GetDenNo, otherwise the
            ' stored value comes back unchanged.
            PO_DataNo = CInt(.Item("DATA_NO")) + 1
            PO_DenNo = CInt(.Item("DEN_NO")) + If(PI_GetDenNo, 1, 0)
        End With
        ' Raises the number to the range start: MIN_NO 1000 with a stored DEN_NO of 0 gives 1 and
        ' then 1000.
        If PI_GetDenNo AndAlso PO_DenNo < PO_MinNo Then PO_DenNo = PO_MinNo
        ' MAX_NO 0 means no upper limit; with MAX_NO 9999 and a stored DEN_NO of 9999, the next
        ' number 10000 is rejected before anything is written.
        If PI_GetDenNo AndAlso PO_MaxNo > 0 AndAlso PO_DenNo > PO_MaxNo Then
            PO_ErrMsg = "伝票番号が採番範囲の上限を超えました。"
            Return FUNCTION_ERROR
        End If
        ' Without PI_Update the numbers are only a preview and the next call returns the same
        ' ones; with it both counters are written back, DEN_NO unchanged when it was not taken.
        If PI_Update AndAlso gcnnMain.RunSqlPrm("UPDATE C03_SAIBANOYA SET DATA_NO = @DATA_NO, DEN_NO = @DEN_NO WHERE KAISYA_CD = @KAISYA_CD AND DEN_BNR_CD = @DEN_BNR_CD", 0,
                                                "@DATA_NO", PO_DataNo, "@DEN_NO", PO_DenNo, "@KAISYA_CD", gstrKaiCd, "@DEN_BNR_CD", PI_DenBnrCd) <> Com01Def.Com01Err.Ok Then
            PO_ErrMsg = "採番管理[" & PI_DenBnrCd & "]の更新に失敗しました。" & vbNewLine & gcnnMain.ErrorMessage
            Return FUNCTION_ERROR
        End If
        Return 0
    End Function

    Public Function FK01_GetSaiban(ByVal PI_Update As Boolean, ByVal PI_DenBnrCd As String, ByVal PI_DenYmd As String, ByRef PO_SaibanHou As FKDef.genmSaibanHou,
                                   ByRef PO_DataNo As Integer, ByRef PO_DenNo As Integer, ByRef PO_ErrMsg As String, ByRef PO_MinNo As Integer, ByRef PO_MaxNo As Integer) As Integer
        ' Always takes a slip number as well as a data number.
        Return Saiban(PI_Update, PI_DenBnrCd, True, PO_SaibanHou, PO_DataNo, PO_DenNo, PO_ErrMsg, PO_MinNo, PO_MaxNo)
    End Function

    Public Function FK01_GetSaiban_JyuHtu(ByVal PI_Update As Boolean, ByVal PI_DenBnrCd As String, ByVal PI_Jyu As Boolean, ByVal PI_GetDenNo As Boolean, ByVal PI_DenYmd As String,
                                          ByRef PO_SaibanHou As FKDef.genmSaibanHou, ByRef PO_DataNo As Integer, ByRef PO_DenNo As Integer, ByRef PO_ErrMsg As String,
                                          ByRef PO_MinNo As Integer, ByRef PO_MaxNo As Integer) As Integer
        Return Saiban(PI_Update, PI_DenBnrCd, PI_GetDenNo, PO_SaibanHou, PO_DataNo, PO_DenNo, PO_ErrMsg, PO_MinNo, PO_MaxNo)
    End Function

    Public Function FK01_GetSaiban_Oya(ByVal PI_Update As Boolean, ByVal PI_DenBnrCd As String, Optional ByRef PO_SaibanHou As FKDef.genmSaibanHou = 0,
                                       Optional ByRef PO_DataNo As Integer = 0, Optional ByRef PO_ErrMsg As String = "",
                                       Optional ByRef PO_MinNo As Integer = 0, Optional ByRef PO_MaxNo As Integer = 0) As Integer
        ' Passes a literal for PO_DenNo, so only DATA_NO reaches the caller; DEN_NO is still
        ' written back unchanged when updating.
        Return Saiban(PI_Update, PI_DenBnrCd, False, PO_SaibanHou, PO_DataNo, 0, PO_ErrMsg, PO_MinNo, PO_MaxNo)
    End Function
#End Region

#Region " 日付計算 "
    Private Function ToDate(ByVal PI_Ymd As String, ByRef PO_Date As Date) As Boolean
        ' Accepts yyyyMMdd with or without slashes after trimming; a slashed date without leading
        ' zeros collapses to fewer digits and fails.
        Return Date.TryParseExact(Replace(Trim(PI_Ymd), "/", ""), "yyyyMMdd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, PO_Date)
    End Function

    Private Function Ymd(ByVal PI_Date As Date) As String
        Return PI_Date.ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Day PI_Day ("99" or past the month's end = month end) of the month of PI_Date.</summary>
    Private Function DayOfMonth(ByVal PI_Date As Date, ByVal PI_Day As Integer) As Date
        ' Clamps to the month's last day: 31 in a 30-day month gives the 30th and 99 gives the
        ' month end. A day of 0 or less makes New Date throw, so callers filter those first.
        Return New Date(PI_Date.Year, PI_Date.Month, Math.Min(PI_Day, Date.DaysInMonth(PI_Date.Year, PI_Date.Month)))
    End Function

    ''' <summary>Closing date of a slip: 都度 = the slip date, otherwise the next closing day; a settlement date (KET_MD) in between wins.</summary>
    Public Function FK01_CalcSimeYmd(ByVal PI_DenYmd As String, ByRef PI_SimeType As FKDef.genmSimeType, ByRef PI_SimeYmd() As String, ByRef PI_KetMd() As String, ByRef PO_SimeYmd As String) As Integer
        Dim den As Date
        If Not ToDate(PI_DenYmd, den) Then Return FUNCTION_ERROR
        Dim sime As Date = den
        ' A per-slip (Tudo) customer closes on the slip date itself; the settlement check below
        ' cannot move that, since a settlement date is never before the slip date.
        If PI_SimeType <> FKDef.genmSimeType.Tudo Then
            Dim days As New List(Of Integer)
            If PI_SimeYmd IsNot Nothing Then
                ' Index 0 is the per-slip entry and is skipped; blank or "00" entries read as 0
                ' and are skipped too.
                For i As Integer = 1 To PI_SimeYmd.Length - 1
                    If Val(PI_SimeYmd(i)) > 0 Then days.Add(CInt(Val(PI_SimeYmd(i))))
                Next
            End If
            ' No closing day configured means closing at month end.
            If days.Count = 0 Then days.Add(99)
            days.Sort()
            ' Closing days ascend, each mapped into the slip's month, and the first on or after
            ' the slip date wins. With days 10 and 25, a slip on the 20th closes on the 25th, and
            ' one on the 26th closes on the 10th of the next month.
            Dim found = days.Select(Function(d) DayOfMonth(den, d)).Where(Function(d) d >= den).ToList
            sime = If(found.Count > 0, found(0), DayOfMonth(den.AddMonths(1), days(0)))
        End If
        If PI_KetMd IsNot Nothing Then
            For Each md As String In PI_KetMd
                ' Settlement dates must be four characters MMDD and non-zero; blanks and "0000"
                ' are skipped.
                If Len(Trim(md)) <> 4 OrElse Val(md) = 0 Then Continue For
                Dim ket As Date = DayOfMonth(New Date(den.Year, CInt(Left(md, 2)), 1), CInt(Right(md, 2)))
                ' A settlement day already past in the slip's year moves to the next year. For a
                ' slip on 28 March with closing day 10 and KET_MD 0331, the next closing day is 10
                ' April, but 31 March is earlier and becomes the closing date.
                If ket < den Then ket = DayOfMonth(ket.AddYears(1), CInt(Right(md, 2)))
                If ket < sime Then sime = ket
            Next
        End If
        PO_SimeYmd = Ymd(sime)
        Return 0
    End Function

    ''' <summary>Checks that PI_SimeYmd is a closing or settlement date of the customer and returns the collection method of that date.</summary>
    Public Function FK01_CheckSimeYmd(ByVal PI_SimeYmd As String, ByVal PI_SimeType As FKDef.genmSimeType, ByRef PI_Args As gtypSimeYmdChkArgs,
                                      ByRef PO_KaisyuCd As String, ByRef PO_KaisyuNm As String, ByRef PO_ErrMsg As String) As Integer
        Dim sime As Date
        If Not ToDate(PI_SimeYmd, sime) Then
            PO_ErrMsg = "締日が正しくありません。"
            Return FUNCTION_ERROR
        End If
        ' Initialize on this ByRef argument also fills the caller's structure with empty entries.
        If PI_Args.SIME_YMD Is Nothing Then PI_Args.Initialize()
        ' Per-slip customers accept any valid date and take the collection method of index 0.
        If PI_SimeType = FKDef.genmSimeType.Tudo Then
            PO_KaisyuCd = PI_Args.KAISYU_CD(0) : PO_KaisyuNm = PI_Args.KAISYU_NM(0)
            Return 0
        End If
        ' Settlement dates are tried first, in the closing date's own year, so a date that is both
        ' a settlement and a closing day gets the settlement collection method.
        For i As Integer = 0 To PI_Args.KET_MD.Length - 1
            Dim md As String = Trim(PI_Args.KET_MD(i))
            If Len(md) = 4 AndAlso Val(md) > 0 AndAlso DayOfMonth(New Date(sime.Year, CInt(Left(md, 2)), 1), CInt(Right(md, 2))) = sime Then
                PO_KaisyuCd = PI_Args.KET_KAISYU_CD(i) : PO_KaisyuNm = PI_Args.KET_KAISYU_NM(i)
                Return 0
            End If
        Next
        Dim noDay As Boolean = True
        For i As Integer = 1 To PI_Args.SIME_YMD.Length - 1
            If Val(PI_Args.SIME_YMD(i)) = 0 Then Continue For
            noDay = False
            ' The comparison goes through DayOfMonth, so closing day 31 is matched by the 30th of
            ' a 30-day month and day 99 by any month end.
            If DayOfMonth(sime, CInt(Val(PI_Args.SIME_YMD(i)))) = sime Then
                PO_KaisyuCd = PI_Args.KAISYU_CD(i) : PO_KaisyuNm = PI_Args.KAISYU_NM(i)
                Return 0
            End If
        Next
        ' With no closing day configured, only a month end is accepted, and the collection outputs
        ' are left unchanged.
        If noDay AndAlso DayOfMonth(sime, 99) = sime Then Return 0
        PO_ErrMsg = "締日が得意先の締日と一致しません。"
        Return FUNCTION_ERROR
    End Function

    ''' <summary>Collection date: PI_Mon months after the closing date, on day PI_Day (99 = month end).</summary>
    Public Function FK01_CalcYoteiYmd(ByVal PI_SimeYmd As String, ByVal PI_Mon As Integer, ByVal PI_Day As Integer, ByRef PO_YoteiYmd As String) As Integer
        Dim sime As Date
        If Not ToDate(Com06_99toDD(PI_SimeYmd), sime) Then Return FUNCTION_ERROR
        ' AddMonths keeps the day where it can and clamps otherwise, and a PI_Day of 0 or less
        ' reuses the closing date's day number. For a closing date on the 31st with PI_Mon 1 and
        ' PI_Day 0, the result is day 31 of the next month, clamped to the 30th in a 30-day month.
        PO_YoteiYmd = Ymd(DayOfMonth(sime.AddMonths(PI_Mon), If(PI_Day <= 0, sime.Day, PI_Day)))
        Return 0
    End Function

    ''' <summary>Month closing date (月締年月日): the month end of the slip date.</summary>
    Public Function FK01_CalcMonSimYmd(ByVal PI_DenYmd As String, ByRef PO_MonSimYmd As String) As Integer
        Dim den As Date
        If Not ToDate(PI_DenYmd, den) Then Return FUNCTION_ERROR
        ' Uses the 99 rule of DayOfMonth, so any day in a 30-day month gives the 30th.
        PO_MonSimYmd = Ymd(DayOfMonth(den, 99))
        Return 0
    End Function

    ''' <summary>Settlement date (SETL_YMD) of the sales year (C02_HANB_NDO) holding the date; past the last year, from gunyKESSAN_MD.</summary>
    Public Function FK01_CalcKessanYmd(ByVal PI_DenYmd As String, ByRef PO_SetlYmd As String) As Integer
        Dim den As Date
        If Not ToDate(PI_DenYmd, den) Then Return FUNCTION_ERROR
        Dim ds As New DataSet
        ' Finds the sales year whose FROM_YMD to TO_YMD range holds the date, passed in yyyyMMdd
        ' form.
        Dim rc As Com01Def.Com01Err = gcnnMain.ExecuteAdapterPrm("SELECT SETL_YMD FROM C02_HANB_NDO WHERE KAISYA_CD = @KAISYA_CD AND FROM_YMD <= @YMD AND TO_YMD >= @YMD",
                                                               ds, "@KAISYA_CD", gstrKaiCd, "@YMD", Ymd(den))
        ' Errors return -255 and leave PO_SetlYmd unchanged; only a missing year (Inv) goes on to
        ' the fallback.
        If rc < 0 Then Return FUNCTION_ERROR
        If rc = Com01Def.Com01Err.Ok Then
            PO_SetlYmd = ds.Tables(0).Rows(0)(0).ToString.Trim
            Return 0
        End If
        Dim md As String = Trim(gunyKESSAN_MD)
        ' A KESSAN_MD that is not four characters falls back to 1231. With KESSAN_MD 0331 and a
        ' date in May, the result is 31 March of the next year.
        If Len(md) <> 4 Then md = "1231"
        Dim ket As Date = DayOfMonth(New Date(den.Year, CInt(Left(md, 2)), 1), CInt(Right(md, 2)))
        If ket < den Then ket = DayOfMonth(ket.AddYears(1), CInt(Right(md, 2)))
        PO_SetlYmd = Ymd(ket)
        Return 0
    End Function

    Public Function FK01_GetHanbInfo(ByVal PI_SetlYmd As String, ByRef PO_HanbInfo As gtypHanbInfo, ByRef PO_ErrMsg As String) As Integer
        Dim ds As New DataSet
        Dim rc As Com01Def.Com01Err = gcnnMain.ExecuteAdapterPrm("SELECT SETL_YMD, FROM_YMD, TO_YMD FROM C02_HANB_NDO WHERE KAISYA_CD = @KAISYA_CD AND SETL_YMD = @SETL_YMD",
                                                               ds, "@KAISYA_CD", gstrKaiCd, "@SETL_YMD", Trim(PI_SetlYmd))
        If rc < 0 Then
            PO_ErrMsg = "販売年度の取得に失敗しました。" & vbNewLine & gcnnMain.ErrorMessage
            Return FUNCTION_ERROR
        End If
        ' No year with that SETL_YMD returns 15 and leaves PO_HanbInfo unchanged.
        If rc = Com01Def.Com01Err.Inv Then Return FK01_Err.ERR_RECORDData
        PO_HanbInfo.SETL_YMD = ds.Tables(0).Rows(0)("SETL_YMD").ToString.Trim
        PO_HanbInfo.FROM_YMD = ds.Tables(0).Rows(0)("FROM_YMD").ToString.Trim
        PO_HanbInfo.TO_YMD = ds.Tables(0).Rows(0)("TO_YMD").ToString.Trim
        Return 0
    End Function

    Public Function FK01_GetHanbInfoAll(ByRef PO_Ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        PO_Ds = New DataSet
        ' Only a negative result fails, so a company without sales years also returns 0; the
        ' caller has to check the rows.
        If gcnnMain.ExecuteAdapterPrm("SELECT SETL_YMD, FROM_YMD, TO_YMD FROM C02_HANB_NDO WHERE KAISYA_CD = @KAISYA_CD ORDER BY SETL_YMD", PO_Ds, "@KAISYA_CD", gstrKaiCd) < 0 Then
            PO_ErrMsg = "販売年度の取得に失敗しました。" & vbNewLine & gcnnMain.ErrorMessage
            Return FUNCTION_ERROR
        End If
        Return 0
    End Function

    Public Function FK01_RoundDecimal(ByVal PI_Num As Double, ByVal PI_Keta As Integer, ByVal PI_HsuFl As Integer) As Double
        ' The integer is cast to Com07.Com07_RoundKbn and passed on unchecked; the result is
        ' converted back to Double.
        Return CDbl(Com07.COM07_RoundDecimal(PI_Num, PI_Keta, CType(PI_HsuFl, Com07.Com07_RoundKbn)))
    End Function
#End Region

#Region " 単品マスタ現在倉庫 "
    ' A unit lies in one warehouse at a time: the one whose movements up to today sum above zero.
    Private Const C_SOUKO_NOW As String =
        "UPDATE M57_TANPIN SET SOUKO_CD_NOW = ISNULL((SELECT MAX(S.SOUKO_CD) FROM (SELECT R31.SOUKO_CD FROM R31_SOUKO_HIN R31 " &
        "WHERE R31.KAISYA_CD = M57_TANPIN.KAISYA_CD AND R31.HIN_CD = M57_TANPIN.HIN_CD AND R31.KANRI_NO = M57_TANPIN.KANRI_NO AND R31.INOUT_YMD <= @YMD " &
        "GROUP BY R31.SOUKO_CD HAVING SUM(R31.SUR) > 0) S), '') WHERE KAISYA_CD = @KAISYA_CD"

    ''' <summary>Sets M57_TANPIN.SOUKO_CD_NOW to the warehouse that holds the unit today according to R31_SOUKO_HIN.</summary>
    Public Function FK01_Update_M57_TANPIN_SoukoNow(ByVal PI_HinCd As String, ByVal PI_KanriNo As String, ByRef PO_ErrMsg As String,
                                                     Optional ByVal PI_Dummy1 As String = "", Optional ByVal PI_Dummy2 As Integer = 0) As Integer
        ' Appends the unit's filter to the constant's WHERE KAISYA_CD clause. Movements dated
        ' after today are ignored; if several warehouses have a positive sum, the highest code
        ' wins, and none gives ''.
        If gcnnMain.RunSqlPrm(C_SOUKO_NOW & " AND HIN_CD = @HIN_CD AND KANRI_NO = @KANRI_NO", 0,
                              "@YMD", Ymd(Today), "@KAISYA_CD", gstrKaiCd, "@HIN_CD", PI_HinCd, "@KANRI_NO", PI_KanriNo) <> Com01Def.Com01Err.Ok Then
            PO_ErrMsg = "単品マスタの現在倉庫の更新に失敗しました。" & vbNewLine & gcnnMain.ErrorMessage
            Return FUNCTION_ERROR
        End If
        Return 0
    End Function

    Public Function FK01_Update_M57_TANPIN_SoukoNow_All(ByRef PO_ErrMsg As String) As Integer
        ' Recomputes SOUKO_CD_NOW for every unit of the company in one statement.
        If gcnnMain.RunSqlPrm(C_SOUKO_NOW, 0, "@YMD", Ymd(Today), "@KAISYA_CD", gstrKaiCd) <> Com01Def.Com01Err.Ok Then
            PO_ErrMsg = "単品マスタの現在倉庫の更新に失敗しました。" & vbNewLine & gcnnMain.ErrorMessage
            Return FUNCTION_ERROR
        End If
        Return 0
    End Function
#End Region

End Module
