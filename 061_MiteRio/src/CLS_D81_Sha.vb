Option Strict On
Option Explicit On

Imports FkBaseLib

''' <summary>
''' An instance carries mutable search state in m_Joken besides the connection object, so a call to
''' GetOneDenpyo overwrites any filter a caller set up for a later GetDenpyoLst on the same
''' instance.
''' </summary>
Public Class CLS_D81_Sha

    ''' <summary>
    ''' Only used to prefix the exception message thrown by the constructor when no Com01 is
    ''' supplied.
    ''' </summary>
    Private Const C_CLASS_NAME As String = "CLS_D81_Sha"   'クラス名(SUBへ渡す用)

    ''' <summary>
    ''' Assigned once in the constructor and never replaced; every query, lock, insert and
    ''' transaction call in this class goes through this one object, so BeginTrans here and the
    ''' RunSql calls of the helper methods share the same transaction.
    ''' </summary>
    Private m_Com01 As Com01

    '======================================================================
    '条件
    '======================================================================
    Public m_Joken As gtypSearch

    '型定義

    ''' <summary>
    ''' データの更新指示
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum enmKouSiji As Integer
        ''' <summary>
        ''' Skip is 0, so a header or line left at its Initialize value is ignored by every write
        ''' loop; only Add, Upd and Del cause database work, and Del is negative so it can never be
        ''' mistaken for the default.
        ''' </summary>
        Del = -1        '削除
        Skip = 0       '更新しない
        Add = 1         '追加
        Upd = 2       '更新

    End Enum

    ''' <summary>
    ''' 検索条件用Structure
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure gtypSearch
        ''' <summary>
        ''' Zero in DataNo_Fr or DataNo_To and an empty string in any text member mean "no filter":
        ''' MakeSqlRead adds one AND predicate per member that is set, so setting only DataNo_Fr =
        ''' 100 gives an open-ended range of DATA_NO 100 and above.
        ''' </summary>
        Public DataNo_Fr As Integer
        Public DataNo_To As Integer
        ''' <summary>
        ''' Kept as text so either a number or free text can be entered: MakeSqlRead compares
        ''' numeric text as an integer against DEN_NO and anything else as a quoted literal.
        ''' </summary>
        Public DenNo_Fr As String
        Public DenNo_To As String
        Public SihskCd As String
        Public SirskCd As String
        Public TanCd As String
        ''' <summary>
        ''' Compared against DEN_YMD as quoted text, so the bounds must be in the same fixed-width
        ''' year-month-day form as the stored column for the range to order correctly.
        ''' </summary>
        Public DenYmd_Fr As String
        Public DenYmd_To As String
        Public Inpman As String
        ''' <summary>
        ''' Either empty, which gives the default DATA_NO/LINE_NO order, or a comma list of column
        ''' names with optional ASC/DESC; anything else makes MakeSqlRead throw ArgumentException.
        ''' </summary>
        Public OrderBy As String

        ''' <summary>
        ''' Restores every criterion to its no-filter value; GetOneDenpyo calls it before pinning
        ''' DataNo_Fr and DataNo_To so that criteria left over from an earlier list search cannot
        ''' narrow the single-slip read.
        ''' </summary>
        Public Sub Initialize()
            Me.DataNo_Fr = 0
            Me.DataNo_To = 0
            Me.DenNo_Fr = ""
            Me.DenNo_To = ""
            Me.SihskCd = ""
            Me.SirskCd = ""
            Me.TanCd = ""
            Me.DenYmd_Fr = ""
            Me.DenYmd_To = ""
            Me.Inpman = ""
            Me.OrderBy = ""
        End Sub
    End Structure

    ''' <summary>
    ''' 支払ヘッダStructure
    ''' </summary>
    ''' <remarks></remarks>

    Public Structure gtypShaHd
        ''' <summary>
        ''' The header fields mirror the D81_SHA_HD columns that SetToStructHd reads and that
        ''' Insert_D81_SHA_HD and Update_D81_SHA_HD write back; KAISYA_CD and DATA_NO together are
        ''' the key used in every WHERE clause of the write methods.
        ''' </summary>
        Public KAISYA_CD As String
        Public DATA_NO As Integer
        Public SETL_YMD As String
        Public MON_SIMYMD As String
        Public DEN_YMD As String
        ''' <summary>
        ''' Overwritten by the numbering step in InsertOneDenpyo unless the numbering method
        ''' reported is manual entry, in which case the value typed by the user is kept.
        ''' </summary>
        Public DEN_NO As Integer
        Public SIHSK_CD As String
        Public SIRSK_CD As String
        Public TAN_CD As String
        Public BUKA_CD As String
        Public JIGYOU_CD As String
        Public SIME_YMD As String
        Public TEKI_CD As String
        Public TEKI_NM As String
        Public FILE_PATH As String
        ''' <summary>
        ''' Read from the database as an integer and cast to the enum; Initialize sets Mi. The
        ''' delete history row may show a different value from this one, depending on the rule in
        ''' Insert_DR81_SHA_HD_LOG.
        ''' </summary>
        Public TENSO_FL As FKDef.genmTensoFl
        Public FB_FL As Integer
        Public TRK_YMD As String
        Public MNT_YMD As String
        Public CHG_YMD As String
        Public INPMAN As String
        ''' <summary>
        ''' Row version of the header as read; Lock_D81_SHA_HD compares it with the locked row and
        ''' fails with -100 if they differ, and Update_D81_SHA_HD adds one to the stored value. The
        ''' -1 set by Initialize disables that comparison.
        ''' </summary>
        Public CNTER As Integer
        ''' <summary>
        ''' Counter of the supplier master row seen at read time; the query's ISNULL gives -1 when
        ''' no master row matched, and -1 makes Lock_M42_SIRSK skip the changed-by-another-terminal
        ''' check.
        ''' </summary>
        Public CNTER_Sir As Integer
        ''' <summary>
        ''' A reference type inside a value type: copying the structure copies only the reference,
        ''' so two copies share one line list until Initialize or Clone gives one of them a new
        ''' list.
        ''' </summary>
        Public Bd As List(Of gtypShaBd)

        '検索処理でのみ使用します
        Public KousinSiji As enmKouSiji
        ''' <summary>
        ''' Name and short-name fields filled from the master tables via ISNULL, so they are empty
        ''' strings, never Nothing, when the master row is missing.
        ''' </summary>
        Public SIRSK_NM1 As String
        Public SIRSK_NM2 As String
        Public SIRSK_RM As String
        Public TAN_RM As String
        Public JIGYOU_RM As String
        Public INPMAN_RM As String

        '追加、更新処理でのみ使用します
        Public Max_MEI_SEQ As Integer       '明細SEQの最大値

        'OCR処理でのみ使用します
        Public AzureFilePath As String

        ''' <summary>
        ''' 初期化
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()
            ' Needed because a Structure cannot have field initializers and a default instance
            ' would leave every String as Nothing and Bd as Nothing, which the write methods would
            ' then dereference.
            Me.KAISYA_CD = ""
            Me.DATA_NO = 0
            Me.SETL_YMD = ""
            Me.MON_SIMYMD = ""
            Me.DEN_YMD = ""
            Me.DEN_NO = 0
            Me.SIHSK_CD = ""
            Me.SIRSK_CD = ""
            Me.TAN_CD = ""
            Me.BUKA_CD = ""
            Me.JIGYOU_CD = ""
            Me.SIME_YMD = ""
            Me.TEKI_CD = ""
            Me.TEKI_NM = ""
            Me.FILE_PATH = ""
            Me.TENSO_FL = FKDef.genmTensoFl.Mi
            Me.FB_FL = 0
            Me.TRK_YMD = ""
            Me.MNT_YMD = ""
            Me.CHG_YMD = ""
            Me.INPMAN = ""
            ' -1 marks "no known version", so lock calls made with a freshly initialized header
            ' skip the counter comparison.
            Me.CNTER = -1
            Me.CNTER_Sir = -1
            ' A new list on every call, so a copy of this structure already stored elsewhere keeps
            ' its own lines; GetDenpyoLst depends on this when it reuses one variable for several
            ' headers.
            Me.Bd = New List(Of gtypShaBd)
            Me.Bd.Clear()
            ' Default is no action, so a header built from a read is not written until the caller
            ' marks it Add, Upd or Del.
            Me.KousinSiji = enmKouSiji.Skip
            Me.SIRSK_NM1 = ""
            Me.SIRSK_NM2 = ""
            Me.SIRSK_RM = ""
            Me.TAN_RM = ""
            Me.JIGYOU_RM = ""
            Me.INPMAN_RM = ""
            Me.Max_MEI_SEQ = 0
            Me.AzureFilePath = ""
        End Sub

        ''' <summary>
        ''' Clone
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Clone() As gtypShaHd
            ' MemberwiseClone copies every field; strings are immutable and the other fields are
            ' values, so only the line list has to be copied by hand to make the result
            ' independent.
            Dim hd As gtypShaHd = DirectCast(Me.MemberwiseClone(), gtypShaHd)

            'Listは値型でないため、個別にCloneする
            Dim bd As List(Of gtypShaBd) = New List(Of gtypShaBd)
            ' Two separate deep copies are built: one goes to the returned clone and one replaces
            ' the list on the instance this is called on. Example: a source with two lines ends up
            ' with a new two-element list, and the clone gets a different two-element list, so
            ' adding a line to either leaves the other unchanged.
            Dim max_bd As List(Of gtypShaBd) = New List(Of gtypShaBd)
            For i As Integer = 0 To Me.Bd.Count - 1
                bd.Add(Me.Bd(i).Clone())
                max_bd.Add(Me.Bd(i).Clone())
            Next
            ' Because this writes to Me inside a Structure, the replacement only sticks on the
            ' variable the method was called on; other copies of that structure keep pointing at
            ' the old list.
            Me.Bd = bd
            hd.Bd = max_bd

            Return hd
        End Function

    End Structure

    ''' <summary>
    ''' 支払ボディStructure
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure gtypShaBd
        ''' <summary>
        ''' When True the line is left out of TOTAL_KIN and LINE_CNT in the header insert and
        ''' update, but it is still inserted, updated or deleted according to its own KousinSiji.
        ''' </summary>
        Public DelChk As Boolean
        ''' <summary>
        ''' Identifies the line within DATA_NO; Update_D82_SHA_BD and the single-line delete use it
        ''' in their WHERE clause, so it must match the stored value for those calls to find the
        ''' row.
        ''' </summary>
        Public MEI_SEQ As Integer
        Public LINE_NO As Integer
        ''' <summary>
        ''' Drives several rules: code "311" is left out of the header total, its first character
        ''' becomes DEN_BNR_CD in the R21/R22 totals, and it must exist in C06_DENKU with a non-zero
        ''' KAIK_FUGO for the line to count there.
        ''' </summary>
        Public DENKU_CD As String
        ''' <summary>
        ''' KIN feeds the header TOTAL_KIN; the ZEIOFF/ZEI pair feeds both total tables, while the
        ''' KAIK_ and MIHA_ pairs below feed only R21_SIRSHA.
        ''' </summary>
        Public KIN As Decimal
        Public ZEIOFF As Decimal
        Public ZEI As Decimal
        Public KAIK_KIN As Decimal
        Public KAIK_ZEIOFF As Decimal
        Public KAIK_ZEI As Decimal
        Public MIHA_KIN As Decimal
        Public MIHA_ZEIOFF As Decimal
        Public MIHA_ZEI As Decimal
        Public KAZEI_CD As String
        Public ZEIRIT As Integer
        Public TEG_NO As String
        Public FUR_YMD As String
        Public TEG_YMD As String
        Public KOZA_CD As String
        Public BIKOU As String
        Public TOKSK_CD As String
        Public CHECK_MK As Integer
        Public TRK_YMD As String
        Public MNT_YMD As String
        Public CHG_YMD As String
        Public INPMAN As String
        ''' <summary>
        ''' Line row version, -1 after Initialize; Update_D82_SHA_BD increments the stored value but
        ''' nothing here compares it before writing.
        ''' </summary>
        Public CNTER As Integer

        '検索処理でのみ使用します
        Public KousinSiji As enmKouSiji
        Public DENKU_RM As String
        Public KOZA_NM As String
        ''' <summary>
        ''' The query maps a missing account row to 0 with ISNULL, so this becomes the enum member
        ''' whose value is 0 rather than failing the cast.
        ''' </summary>
        Public KOZA_SYU As FKDef.genmKozaSyu
        Public TOKSK_RM As String

        ''' <summary>
        ''' 初期化
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()
            Me.DelChk = False
            Me.MEI_SEQ = 0
            Me.LINE_NO = 0
            Me.DENKU_CD = ""
            Me.KIN = 0
            Me.ZEIOFF = 0
            Me.ZEI = 0
            Me.KAIK_KIN = 0
            Me.KAIK_ZEIOFF = 0
            Me.KAIK_ZEI = 0
            Me.MIHA_KIN = 0
            Me.MIHA_ZEIOFF = 0
            Me.MIHA_ZEI = 0
            Me.KAZEI_CD = ""
            Me.ZEIRIT = 0
            Me.TEG_NO = ""
            Me.FUR_YMD = ""
            Me.TEG_YMD = ""
            Me.KOZA_CD = ""
            Me.BIKOU = ""
            Me.TOKSK_CD = ""
            Me.CHECK_MK = 0
            Me.TRK_YMD = ""
            Me.MNT_YMD = ""
            Me.CHG_YMD = ""
            Me.INPMAN = ""
            Me.CNTER = -1
            Me.KousinSiji = enmKouSiji.Skip
            Me.DENKU_RM = ""
            Me.KOZA_NM = ""
            Me.KOZA_SYU = CType(0, FKDef.genmKozaSyu)
            Me.TOKSK_RM = ""
        End Sub

        ''' <summary>
        ''' Clone
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Clone() As gtypShaBd
            ' Every field of this structure is a value type or an immutable string, so a
            ' member-wise copy is already a fully independent line.
            Return DirectCast(Me.MemberwiseClone(), gtypShaBd)
        End Function
    End Structure

    ''' <summary>
    ''' 仕入消込一覧保存用Structure（追加分用）
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure gtypSirKesi
        ''' <summary>
        ''' Each field maps to one D36_SIR_KESI column; DATA_NO, MEI_SEQ and GYO_SYU_FL name a
        ''' purchase line, SHA_DATA_NO names the payment header, and together with KAISYA_CD they
        ''' form the match used by Update_D36_SIR_KESI.
        ''' </summary>
        Public KAISYA_CD As String
        Public DATA_NO As Integer
        Public MEI_SEQ As Integer
        Public GYO_SYU_FL As Integer
        Public SHA_DATA_NO As Integer
        Public KESI_KIN As Decimal
        Public KAIK_KESI_KIN As Decimal
        Public MIHA_KESI_KIN As Decimal

        Public Sub Initialize()
            Me.KAISYA_CD = ""
            Me.DATA_NO = 0
            Me.MEI_SEQ = 0
            Me.GYO_SYU_FL = 0
            Me.SHA_DATA_NO = 0
            Me.KESI_KIN = 0
            Me.KAIK_KESI_KIN = 0
            Me.MIHA_KESI_KIN = 0
        End Sub
    End Structure

    ''' <summary>
    ''' 採番情報一時格納用
    ''' </summary>
    ''' <remarks></remarks>
    Private Structure typSaiban
        ''' <summary>
        ''' Receives the outputs of FK01.FK01_GetSaiban in InsertOneDenpyo; it is declared without
        ''' initialization, so MAX_NO stays 0 unless the numbering call fills it, and 0 suppresses
        ''' the remaining-range warning.
        ''' </summary>
        Public DATA_NO As Integer
        Public SAIBANHOU As FKDef.genmSaibanHou
        Public DEN_NO As Integer
        Public MIN_NO As Integer
        Public MAX_NO As Integer
    End Structure

    ''' <summary>
    ''' 初期化処理
    ''' </summary>
    ''' <param name="PI_Com01">データベースアクセス権</param>
    ''' <remarks></remarks>
    Public Sub New(ByRef PI_Com01 As Com01)
        ' Fails fast so that no method later has to check m_Com01 for Nothing; the search filter
        ' is reset only after the connection object is known to exist.
        If PI_Com01 Is Nothing Then
            'DB操作クラスが生成されていない場合例外スロー
            Throw New Exception(C_CLASS_NAME & "初期化エラー" & "  PI_Com01がNothingです")
        Else
            ' Only the reference is kept; the caller keeps ownership of the object and of any
            ' transaction already open on it.
            m_Com01 = PI_Com01
        End If

        '条件
        m_Joken.Initialize()
    End Sub

    ''' <summary>
    ''' SQL文字列リテラルに埋め込む値の単一引用符をエスケープする
    ''' </summary>
    ''' <param name="PI_Value">[IN]埋め込む値</param>
    ''' <returns>エスケープ後の文字列</returns>
    ''' <remarks></remarks>
    Private Shared Function EscSql(ByVal PI_Value As String) As String
        ' Doubling each single quote keeps the value inside one SQL string literal, e.g. A'B
        ' becomes A''B; Nothing becomes an empty string so callers can pass unset fields without a
        ' null check.
        If PI_Value Is Nothing Then Return ""
        Return PI_Value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' 並び順の指定が列名(＋ASC/DESC)のカンマ区切りであるかを判定する
    ''' </summary>
    ''' <param name="PI_Value">[IN]並び順の指定</param>
    ''' <returns>True:列名の並び</returns>
    ''' <remarks></remarks>
    Private Shared Function IsOrderByList(ByVal PI_Value As String) As Boolean
        If PI_Value Is Nothing Then Return False
        ' One column reference: an optional qualifier (a bracketed name or word characters)
        ' followed by a dot, then a bracketed or plain name, then optional ASC or DESC. The full
        ' pattern allows one or more such references separated by commas with free whitespace and
        ' ignores case. So "[SH].[DEN_YMD] desc , SB.LINE_NO" matches, while "COUNT(*)" or a
        ' three-part name such as a.b.c does not.
        Const C_COL As String = "(?:(?:\[[^\]]+\]|\w+)\.)?(?:\[[^\]]+\]|\w+)(?:\s+(?:ASC|DESC))?"
        Return System.Text.RegularExpressions.Regex.IsMatch(PI_Value, _
                    "^\s*" & C_COL & "\s*(?:,\s*" & C_COL & "\s*)*$", _
                    System.Text.RegularExpressions.RegexOptions.IgnoreCase)
    End Function

    ''' <summary>
    ''' 支払伝票データを１件読み込む
    ''' </summary>
    ''' <param name="PI_DataNo">[IN]読み込む支払データNo</param>
    ''' <param name="PO_Struct">[OUT]支払伝票データ格納先Structure</param>
    ''' <param name="PO_ErrMsg">[OUT]エラー時:エラーメッセージ</param>
    ''' <param name="PI_GetHdOnly">[IN]True:ヘッダデータのみ取得</param>
    ''' <returns>0:正常終了、0以外:異常終了</returns>
    ''' <remarks></remarks>
    Public Function GetOneDenpyo(ByVal PI_DataNo As Integer, _
                                ByRef PO_Struct As gtypShaHd, _
                                ByRef PO_ErrMsg As String, _
                                Optional ByVal PI_GetHdOnly As Boolean = False) As Integer

        ' -255 is the generic failure code and is returned whenever the method leaves before a
        ' result is set; 15 is the separate code for "no such slip".
        Dim retValue As Integer = -255
        Dim sRet As Com01Def.Com01Err
        Dim sqlString As String
        Dim ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            '条件設定
            With m_Joken
                ' Clears every other criterion before pinning the range, so this read always
                ' selects exactly the given DATA_NO for the current company whatever filter the
                ' instance held before.
                .Initialize()
                .DataNo_Fr = PI_DataNo
                .DataNo_To = PI_DataNo
            End With

            ' With PI_GetHdOnly True the SELECT has no line columns and no line join, so the loop
            ' below that reads lines must be skipped in that mode.
            sqlString = MakeSqlRead(PI_GetHdOnly)
            ds = New DataSet
            ' Com01Err.Inv is treated as an empty result and mapped to 15 with no message; any
            ' other non-Ok code is a read failure with a message and -255.
            sRet = m_Com01.ExecuteAdapter(sqlString, ds, "")
            If sRet <> Com01Def.Com01Err.Ok Then
                If sRet = Com01Def.Com01Err.Inv Then
                    '該当データなし
                    retValue = 15
                Else
                    PO_ErrMsg = "支払データの読み込みに失敗しました。"
                End If
            Else
                ' In full mode each row is one line joined to its header, so the header columns
                ' repeat on every row; the header is taken from row 0 and every row then adds one
                ' line. If the adapter returned Ok with no rows, Rows(0) would throw and the Catch
                ' would report -255.
                With ds.Tables(0)

                    '支払ヘッダ部設定
                    Dim dr As DataRow = .Rows(0)
                    ' SetToStructHd starts by calling Initialize, so any lines already in
                    ' PO_Struct are discarded before the new ones are added.
                    SetToStructHd(dr, PO_Struct)

                    '支払ボディ部設定
                    If PI_GetHdOnly = False Then
                        ' All rows share one DATA_NO because the filter was pinned above, so every
                        ' row belongs to the same header and adds to its Bd list in LINE_NO order.
                        For i As Integer = 0 To .Rows.Count - 1
                            dr = CType(.Rows(i), DataRow)
                            SetToStructBd(dr, PO_Struct)
                        Next
                    End If
                End With

                '正常終了
                retValue = 0
            End If

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message ends with the
            ' declaring class and method name under the exception text, separated by blank lines.
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                                    & sf.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) _
                                    & sf.GetMethod.Name
        Finally
            Try
                ' Nested Try so that an error while disposing cannot replace the return code or
                ' message already set.
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return retValue
    End Function

    ''' <summary>
    ''' 支払伝票データーを読み込みリストに設定
    ''' </summary>
    ''' <param name="PO_DataList">[OUT]支払伝票データ格納先リスト</param>
    ''' <param name="PO_ErrMsg">[OUT]エラー時:エラーメッセージ</param>
    ''' <param name="PI_GetHdOnly">[IN]True:ヘッダデータのみ取得</param>
    ''' <returns>0:正常終了、0以外:異常終了</returns>
    ''' <remarks></remarks>
    Public Function GetDenpyoLst(ByRef PO_DataList As List(Of gtypShaHd), _
                  ByRef PO_ErrMsg As String, _
                  Optional ByVal PI_GetHdOnly As Boolean = False) As Integer
        Dim retValue As Integer = -255
        Dim sRet As Com01Def.Com01Err
        Dim sqlString As String
        Dim ds As DataSet = Nothing
        ' Reused for every header: SetToStructHd re-initializes it with a new line list each time,
        ' so copies already added to the list keep their own lines.
        Dim hdStr As gtypShaHd = New gtypShaHd

        Try
            PO_ErrMsg = ""

            ' Refuses a Nothing list with -255 instead of creating one, because the ByRef list
            ' belongs to the caller.
            If PO_DataList Is Nothing Then
                'PO_DataList未生成エラー(通常はありえない)
                PO_ErrMsg = "支払データを設定するリストがNothingです"
                Return retValue
            Else
                'Listを初期化(Clear)
                PO_DataList.Clear()
            End If

            ' Unlike GetOneDenpyo, this uses whatever criteria the caller placed in m_Joken; an
            ' OrderBy that fails validation throws here and the Catch reports it with -255.
            sqlString = MakeSqlRead(PI_GetHdOnly)
            ds = New DataSet
            sRet = m_Com01.ExecuteAdapter(sqlString, ds, "")
            If sRet <> Com01Def.Com01Err.Ok Then
                If sRet = Com01Def.Com01Err.Inv Then
                    '該当データなし
                    retValue = 15
                Else
                    PO_ErrMsg = "支払データの読み込みに失敗しました。"
                End If
            Else
                With ds.Tables(0)

                    '支払ヘッダ部設定
                    '１件目を設定
                    Dim dr As DataRow = .Rows(0)
                    ' Seeds the current header from row 0, so the first comparison inside the loop
                    ' matches and the first slip is not added to the list empty.
                    SetToStructHd(dr, hdStr)


                    ' Groups rows into slips by watching DATA_NO change, which relies on rows of
                    ' one slip being adjacent as the default ORDER BY SH.DATA_NO ensures. Example:
                    ' rows with DATA_NO 5, 5, 7 give slip 5 with two lines, then slip 7 with one
                    ' line, the last one added after the loop. A custom OrderBy that interleaves
                    ' DATA_NOs produces one list entry per run of equal numbers.
                    For i As Integer = 0 To .Rows.Count - 1

                        '支払ヘッダ部設定
                        If CInt(.Rows(i)("DATA_NO")) <> hdStr.DATA_NO Then
                            'リストへ追加
                            PO_DataList.Add(hdStr)

                            '新データの構造体を取得
                            dr = .Rows(i)
                            ' Re-initializing after the previous slip was added gives the new slip
                            ' a fresh line list; the structure copy already in the list keeps its
                            ' own list.
                            SetToStructHd(dr, hdStr)

                        End If

                        '支払ボディ部設定
                        '明細がある場合（ヘッダー情報のみでない場合）
                        If PI_GetHdOnly = False Then
                            ' In header-only mode each row is a whole slip, so only the header
                            ' change test above builds the list.
                            dr = CType(.Rows(i), DataRow)
                            SetToStructBd(dr, hdStr)
                        End If
                    Next

                    'リストへ追加
                    PO_DataList.Add(hdStr)

                End With

                '正常終了
                retValue = 0
            End If


        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                                    & sf.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) _
                                    & sf.GetMethod.Name
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return retValue

    End Function

    ''' <summary>
    ''' SQL文を返す
    ''' </summary>
    ''' <param name="PI_GetHdOnly">[IN]True：ヘッダデータのみ</param>
    ''' <returns>SQL文</returns>
    ''' <remarks></remarks>
    Private Function MakeSqlRead(Optional ByVal PI_GetHdOnly As Boolean = False) As String

        ' The statement is built in a fixed column order whose trailing commas only line up
        ' because the master-name block always follows; adding or moving a column means keeping
        ' that comma chain intact.
        Dim SQLtxt As String = ""

        SQLtxt = ""
        SQLtxt &= "SELECT "

        '-- 支払データヘッダ ----------------------------------------------
        SQLtxt &= " SH.KAISYA_CD, "
        ' Every header column is selected under its own name, and SetToStructHd reads them by
        ' those names, so renaming one here requires the same change there.
        SQLtxt &= " SH.DATA_NO, "
        SQLtxt &= " SH.SETL_YMD, "
        SQLtxt &= " SH.MON_SIMYMD, "
        SQLtxt &= " SH.DEN_YMD, "
        SQLtxt &= " SH.DEN_NO, "
        SQLtxt &= " SH.SIHSK_CD, "
        SQLtxt &= " SH.SIRSK_CD, "
        SQLtxt &= " SH.TAN_CD, "
        SQLtxt &= " SH.BUKA_CD, "
        SQLtxt &= " SH.JIGYOU_CD, "
        SQLtxt &= " SH.SIME_YMD, "
        SQLtxt &= " SH.SHADEN_SYU_FL, "
        SQLtxt &= " SH.TEKI_CD, "
        SQLtxt &= " SH.TEKI_NM, "
        SQLtxt &= " SH.FILE_PATH, "
        SQLtxt &= " SH.TENSO_FL, "
        SQLtxt &= " SH.FB_FL, "
        SQLtxt &= " SH.TRK_YMD, "
        SQLtxt &= " SH.MNT_YMD, "
        SQLtxt &= " SH.CHG_YMD, "
        SQLtxt &= " SH.INPMAN, "
        SQLtxt &= " SH.CNTER, "

        'ボディがある場合
        If PI_GetHdOnly = False Then

            '-- 支払データボディ ----------------------------------------------

            SQLtxt &= " SB.MEI_SEQ, "
            ' The line columns follow the header columns only in full mode; the columns that exist
            ' in both tables are aliased below so the DataRow has distinct names.
            SQLtxt &= " SB.LINE_NO, "
            SQLtxt &= " SB.DENKU_CD, "
            SQLtxt &= " SB.KIN, "
            SQLtxt &= " SB.ZEIOFF, "
            SQLtxt &= " SB.ZEI, "
            SQLtxt &= " SB.KAIK_KIN, "
            SQLtxt &= " SB.KAIK_ZEIOFF, "
            SQLtxt &= " SB.KAIK_ZEI, "
            SQLtxt &= " SB.MIHA_KIN, "
            SQLtxt &= " SB.MIHA_ZEIOFF, "
            SQLtxt &= " SB.MIHA_ZEI, "
            SQLtxt &= " SB.KAZEI_CD, "
            SQLtxt &= " SB.ZEIRIT, "
            SQLtxt &= " SB.TEG_NO, "
            SQLtxt &= " SB.FUR_YMD, "
            SQLtxt &= " SB.TEG_YMD, "
            SQLtxt &= " SB.KOZA_CD, "
            SQLtxt &= " SB.BIKOU, "
            SQLtxt &= " SB.TOKSK_CD, "
            SQLtxt &= " SB.CHECK_MK, "
            ' D82_SHA_BD shares TRK_YMD, MNT_YMD, CHG_YMD, INPMAN and CNTER with the header, so
            ' they come back with a Bd_ prefix and SetToStructBd reads those aliases.
            SQLtxt &= " SB.TRK_YMD AS Bd_TRK_YMD, "
            SQLtxt &= " SB.MNT_YMD AS Bd_MNT_YMD, "
            SQLtxt &= " SB.CHG_YMD AS Bd_CHG_YMD, "
            SQLtxt &= " SB.INPMAN AS Bd_INPMAN, "
            SQLtxt &= " SB.CNTER AS Bd_CNTER, "
            ' ISNULL turns a missing code in a LEFT-joined master into an empty string or 0, so
            ' the CStr/CInt conversions in SetToStructBd never meet DBNull for these columns.
            SQLtxt &= " ISNULL(DK.DENKU_RM, '') AS DENKU_RM, "
            SQLtxt &= " ISNULL(KZ.KOZA_NM, '') AS KOZA_NM, "
            SQLtxt &= " ISNULL(KZ.KOZA_SYU, 0) AS KOZA_SYU, "
            SQLtxt &= " ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM, "

        End If

        '-- マスター名称 ----------------------------------------------
        SQLtxt &= " ISNULL(SR.SIRSK_NM1, '') AS SIRSK_NM1, "
        ' Header masters are joined in both modes, so these name columns are always present for
        ' SetToStructHd.
        SQLtxt &= " ISNULL(SR.SIRSK_NM2, '') AS SIRSK_NM2, "
        SQLtxt &= " ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM, "
        ' -1 for a missing supplier master matches the "do not check" value of Lock_M42_SIRSK's
        ' PI_OldCnter, so such a slip can still be written.
        SQLtxt &= " ISNULL(SR.CNTER, -1) AS CNTER_Sir, "
        SQLtxt &= " ISNULL(TN.TAN_RM, '') AS TAN_RM, "
        SQLtxt &= " ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, "
        ' Last column of the list, so it carries no trailing comma and the FROM clause must follow
        ' directly.
        SQLtxt &= " ISNULL(M29_INP.TAN_RM, '') AS INPMAN_RM "

        SQLtxt &= "FROM "
        ' The header table is the driving table; every header filter below applies to SH.
        SQLtxt &= " D81_SHA_HD AS SH "

        If PI_GetHdOnly = False Then

            '-- [INNER JOIN]支払データボディ ----------------------------------
            SQLtxt &= " INNER JOIN D82_SHA_BD AS SB ON "
            ' An INNER JOIN, so in full mode a header that has no lines at all returns no rows and
            ' is absent from the result; header-only mode still returns it.
            SQLtxt &= "   SB.DATA_NO = SH.DATA_NO AND "
            ' Every join repeats the company condition from FK01.gstrKaiCd, so rows of another
            ' company with the same code are never matched.
            SQLtxt &= "   SB.KAISYA_CD = '" & EscSql(FK01.gstrKaiCd) & "' "

            '-- [LEFT JOIN]マスターS ----------------------------------------
            SQLtxt &= " LEFT JOIN C06_DENKU AS DK ON "
            SQLtxt &= "   DK.DENKU_CD = SB.DENKU_CD AND "
            SQLtxt &= "   DK.KAISYA_CD = '" & EscSql(FK01.gstrKaiCd) & "' "

            ' LEFT JOINs here keep a line even when its account, slip class or customer code is
            ' blank or unknown; only the name columns fall back to defaults.
            SQLtxt &= " LEFT JOIN M24_KOZA AS KZ ON "
            SQLtxt &= "   KZ.KOZA_CD = SB.KOZA_CD AND "
            SQLtxt &= "   KZ.KAISYA_CD = '" & EscSql(FK01.gstrKaiCd) & "' "

            SQLtxt &= " LEFT JOIN M32_TOKSK AS TK ON "
            SQLtxt &= "   TK.TOKSK_CD = SB.TOKSK_CD AND "
            SQLtxt &= "   TK.KAISYA_CD = '" & EscSql(FK01.gstrKaiCd) & "' "

        End If

        '-- [LEFT JOIN]マスターH ----------------------------------------
        SQLtxt &= " LEFT JOIN M42_SIRSK AS SR ON "
        ' LEFT JOIN so a header whose supplier master is missing is still read, with empty names
        ' and CNTER_Sir -1.
        SQLtxt &= "   SR.SIRSK_CD = SH.SIRSK_CD AND "
        SQLtxt &= "   SR.KAISYA_CD = '" & EscSql(FK01.gstrKaiCd) & "' "

        SQLtxt &= " LEFT JOIN M29_TANTO AS TN ON "
        SQLtxt &= "   TN.TAN_CD = SH.TAN_CD AND "
        SQLtxt &= "   TN.KAISYA_CD = '" & EscSql(FK01.gstrKaiCd) & "' "

        SQLtxt &= " LEFT JOIN M20_JIGYOUSYO AS JG ON "
        SQLtxt &= "   JG.JIGYOU_CD = SH.JIGYOU_CD AND "
        SQLtxt &= "   JG.KAISYA_CD = '" & EscSql(FK01.gstrKaiCd) & "' "

        ' The same staff table is joined a second time under another alias to fetch the name of
        ' the entering user in SH.INPMAN, separately from the assigned TAN_CD.
        SQLtxt &= " LEFT JOIN M29_TANTO AS M29_INP ON "
        SQLtxt &= "   M29_INP.TAN_CD = SH.INPMAN AND "
        SQLtxt &= "   M29_INP.KAISYA_CD = '" & EscSql(FK01.gstrKaiCd) & "' "

        ' Every optional predicate ends with AND, and the company predicate after them carries
        ' none, so the WHERE clause is well formed whichever filters are present.
        SQLtxt &= "WHERE "

        '-- WHERE1-------------------------------------------------------------------------
        With m_Joken
            ' 0 means "no lower bound", so a real DATA_NO of 0 cannot be requested; the numbers
            ' are written as plain integers since they are not strings.
            If .DataNo_Fr <> 0 Then
                SQLtxt &= " SH.DATA_NO >= " & .DataNo_Fr & " AND "
            End If

            If .DataNo_To <> 0 Then
                SQLtxt &= " SH.DATA_NO <= " & .DataNo_To & " AND "
            End If

            If .DenNo_Fr <> "" Then
                ' Numeric text is compared as a number, so DenNo_Fr "120" produces SH.DEN_NO >=
                ' 120; other text is escaped and quoted, and the database then has to convert it
                ' for the integer column.
                If IsNumeric(.DenNo_Fr) = True Then
                    SQLtxt &= " SH.DEN_NO >= " & CInt(.DenNo_Fr) & " AND "
                Else
                    SQLtxt &= " SH.DEN_NO >= '" & EscSql(.DenNo_Fr) & "' AND "
                End If
            End If

            ' Same rule as the lower bound; with both bounds equal, exactly one slip number is
            ' selected.
            If .DenNo_To <> "" Then
                If IsNumeric(.DenNo_To) = True Then
                    SQLtxt &= " SH.DEN_NO <= " & CInt(.DenNo_To) & " AND "
                Else
                    SQLtxt &= " SH.DEN_NO <= '" & EscSql(.DenNo_To) & "' AND "
                End If
            End If

            If .SihskCd <> "" Then
                SQLtxt &= " SH.SIHSK_CD = '" & EscSql(.SihskCd) & "' AND "
            End If

            If .SirskCd <> "" Then
                SQLtxt &= " SH.SIRSK_CD = '" & EscSql(.SirskCd) & "' AND "
            End If

            If .TanCd <> "" Then
                SQLtxt &= " SH.TAN_CD = '" & EscSql(.TanCd) & "' AND "
            End If

            ' Text comparison against the stored column, inclusive at both ends when both bounds
            ' are given.
            If .DenYmd_Fr <> "" Then
                SQLtxt &= " SH.DEN_YMD >= '" & EscSql(.DenYmd_Fr) & "' AND "
            End If

            If .DenYmd_To <> "" Then
                SQLtxt &= " SH.DEN_YMD <= '" & EscSql(.DenYmd_To) & "' AND "
            End If

            If .Inpman <> "" Then
                SQLtxt &= " SH.INPMAN = '" & EscSql(.Inpman) & "' AND "
            End If
        End With

        ' Always present, so the result never mixes companies and the preceding AND chain is
        ' closed.
        SQLtxt &= " SH.KAISYA_CD = '" & EscSql(FK01.gstrKaiCd) & "' "

        '-- ORDER BY -----------------------------------------------------------------------
        SQLtxt &= "ORDER BY "
        With m_Joken
            ' The default sorts by slip and then by line, which is the order GetDenpyoLst's
            ' grouping and the Bd lists rely on; header-only mode has no SB alias, so LINE_NO is
            ' left out there.
            If .OrderBy = "" Then
                SQLtxt &= " SH.DATA_NO ASC "
                If PI_GetHdOnly = False Then
                    SQLtxt &= " , SB.LINE_NO ASC "
                End If
            Else
                ' OrderBy is placed into the SQL as raw text, so it is checked first to be only
                ' column references with optional directions; anything else stops the read with
                ' ArgumentException, which callers turn into PO_ErrMsg.
                If Not IsOrderByList(.OrderBy) Then
                    Throw New ArgumentException("並び順の指定が正しくありません。")
                End If
                SQLtxt &= " " & .OrderBy & " "
            End If
        End With

        Return SQLtxt
    End Function


    ''' <summary>
    ''' DataRowから支払ヘッダ格納用Structureに値を設定
    ''' </summary>
    ''' <param name="PI_dr">値を取得するDatarow</param>
    ''' <param name="PO_Struct">設定先のStructure</param>
    ''' <remarks></remarks>
    Private Sub SetToStructHd(ByRef PI_dr As DataRow, ByRef PO_Struct As gtypShaHd)
        ' Initialize comes first so fields not read here, such as KousinSiji, Max_MEI_SEQ and the
        ' line list, start from their defaults for every row.
        PO_Struct.Initialize()

        '-- ヘッダ---------------------------------------------------
        PO_Struct.KAISYA_CD = CStr(PI_dr("KAISYA_CD")).Trim
        PO_Struct.DATA_NO = CInt(PI_dr("DATA_NO"))
        PO_Struct.SETL_YMD = CStr(PI_dr("SETL_YMD")).Trim
        PO_Struct.MON_SIMYMD = CStr(PI_dr("MON_SIMYMD")).Trim
        PO_Struct.DEN_YMD = CStr(PI_dr("DEN_YMD")).Trim
        PO_Struct.DEN_NO = CInt(PI_dr("DEN_NO"))
        PO_Struct.SIHSK_CD = CStr(PI_dr("SIHSK_CD")).Trim
        PO_Struct.SIRSK_CD = CStr(PI_dr("SIRSK_CD")).Trim
        PO_Struct.TAN_CD = CStr(PI_dr("TAN_CD")).Trim
        PO_Struct.BUKA_CD = CStr(PI_dr("BUKA_CD")).Trim
        PO_Struct.JIGYOU_CD = CStr(PI_dr("JIGYOU_CD")).Trim
        PO_Struct.SIME_YMD = CStr(PI_dr("SIME_YMD")).Trim
        PO_Struct.TEKI_CD = CStr(PI_dr("TEKI_CD")).Trim
        PO_Struct.TEKI_NM = CStr(PI_dr("TEKI_NM")).Trim
        PO_Struct.FILE_PATH = CStr(PI_dr("FILE_PATH")).Trim

        ' Converted through Integer because the column comes back as a number and Option Strict
        ' forbids a direct cast from Object to the enum.
        PO_Struct.TENSO_FL = CType(CInt(PI_dr("TENSO_FL")), FKDef.genmTensoFl)

        PO_Struct.FB_FL = CInt(PI_dr("FB_FL"))
        PO_Struct.TRK_YMD = CStr(PI_dr("TRK_YMD")).Trim
        PO_Struct.MNT_YMD = CStr(PI_dr("MNT_YMD")).Trim
        PO_Struct.CHG_YMD = CStr(PI_dr("CHG_YMD")).Trim
        PO_Struct.INPMAN = CStr(PI_dr("INPMAN")).Trim
        PO_Struct.CNTER = CInt(PI_dr("CNTER"))

        ' Only present because MakeSqlRead always selects it via ISNULL, so this conversion never
        ' sees DBNull.
        PO_Struct.CNTER_Sir = CInt(PI_dr("CNTER_Sir"))
        PO_Struct.SIRSK_NM1 = CStr(PI_dr("SIRSK_NM1")).Trim
        PO_Struct.SIRSK_NM2 = CStr(PI_dr("SIRSK_NM2")).Trim
        PO_Struct.SIRSK_RM = CStr(PI_dr("SIRSK_RM")).Trim
        PO_Struct.TAN_RM = CStr(PI_dr("TAN_RM")).Trim
        PO_Struct.JIGYOU_RM = CStr(PI_dr("JIGYOU_RM")).Trim
        PO_Struct.INPMAN_RM = CStr(PI_dr("INPMAN_RM")).Trim

    End Sub

    ''' <summary>
    ''' DataRowから支払ボディ格納用Structureに値を設定
    ''' </summary>
    ''' <param name="PI_dr">値を取得するDatarow</param>
    ''' <param name="PO_Struct">設定先のStructure</param>
    ''' <remarks></remarks>
    Private Sub SetToStructBd(ByRef PI_dr As DataRow, ByRef PO_Struct As gtypShaHd)

        ' A new line built from one row; the header's Bd list grows by one per call, so the caller
        ' controls which rows become lines.
        Dim bd As gtypShaBd = New gtypShaBd
        bd.Initialize()

        bd.MEI_SEQ = CInt(PI_dr("MEI_SEQ"))
        bd.LINE_NO = CInt(PI_dr("LINE_NO"))
        bd.DENKU_CD = CStr(PI_dr("DENKU_CD")).Trim
        bd.KIN = CDec(PI_dr("KIN"))
        bd.ZEIOFF = CDec(PI_dr("ZEIOFF"))
        bd.ZEI = CDec(PI_dr("ZEI"))
        bd.KAIK_KIN = CDec(PI_dr("KAIK_KIN"))
        bd.KAIK_ZEIOFF = CDec(PI_dr("KAIK_ZEIOFF"))
        bd.KAIK_ZEI = CDec(PI_dr("KAIK_ZEI"))
        bd.MIHA_KIN = CDec(PI_dr("MIHA_KIN"))
        bd.MIHA_ZEIOFF = CDec(PI_dr("MIHA_ZEIOFF"))
        bd.MIHA_ZEI = CDec(PI_dr("MIHA_ZEI"))
        bd.KAZEI_CD = CStr(PI_dr("KAZEI_CD")).Trim
        bd.ZEIRIT = CInt(PI_dr("ZEIRIT"))
        bd.TEG_NO = CStr(PI_dr("TEG_NO")).Trim
        bd.FUR_YMD = CStr(PI_dr("FUR_YMD")).Trim
        bd.TEG_YMD = CStr(PI_dr("TEG_YMD")).Trim
        bd.KOZA_CD = CStr(PI_dr("KOZA_CD")).Trim
        bd.BIKOU = CStr(PI_dr("BIKOU")).Trim
        bd.TOKSK_CD = CStr(PI_dr("TOKSK_CD")).Trim
        bd.CHECK_MK = CInt(PI_dr("CHECK_MK"))
        ' Read through the Bd_ aliases, because the unprefixed names in the same row hold the
        ' header's values.
        bd.TRK_YMD = CStr(PI_dr("Bd_TRK_YMD")).Trim
        bd.MNT_YMD = CStr(PI_dr("Bd_MNT_YMD")).Trim
        bd.CHG_YMD = CStr(PI_dr("Bd_CHG_YMD")).Trim
        bd.INPMAN = CStr(PI_dr("Bd_INPMAN")).Trim
        bd.CNTER = CInt(PI_dr("Bd_CNTER"))

        bd.DENKU_RM = CStr(PI_dr("DENKU_RM")).Trim
        bd.KOZA_NM = CStr(PI_dr("KOZA_NM")).Trim
        ' The ISNULL default of 0 in the query keeps this cast from failing when the account code
        ' matches no account row.
        bd.KOZA_SYU = CType(CInt(PI_dr("KOZA_SYU")), FKDef.genmKozaSyu)
        bd.TOKSK_RM = CStr(PI_dr("TOKSK_RM")).Trim

        ' Keeps the running maximum instead of the last value, so the result is right whatever
        ' order the rows arrive in. Example: MEI_SEQ 1, 3, 2 leave Max_MEI_SEQ at 3.
        If PO_Struct.Max_MEI_SEQ < bd.MEI_SEQ Then
            PO_Struct.Max_MEI_SEQ = bd.MEI_SEQ
        End If
        ' PO_Struct is ByRef and Bd is a reference, so the caller's header sees the added line
        ' directly.
        PO_Struct.Bd.Add(bd)

    End Sub

    'データ更新関数
    '   一括
    '   個別（追加、更新、削除）
    '   内部処理（排他、ログ、採番）

    ''' <summary>
    ''' 支払伝票データをリストの内容を基に追加、更新、削除する
    ''' </summary>
    ''' <param name="PI_HdList">[IN]追加、更新、削除する支払伝票データ</param>
    ''' <param name="PI_MntYmd">[IN]更新年月日</param>
    ''' <param name="PI_CanCommit">[IN]FALSE:コミット処理は行わない</param>
    ''' <param name="PO_ErrMsg">[OUT]エラー時:エラーメッセージ</param>
    ''' <param name="PO_SaiWrnMsg">[OUT]採番範囲の警告メッセージ</param>
    ''' <returns>0:正常終了 、0以外:異常終了（非定型エラー）</returns>
    ''' <remarks></remarks>
    Public Function WriteFromList(ByRef PI_HdList As List(Of gtypShaHd), _
                          ByVal PI_MntYmd As String, _
                          ByVal PI_CanCommit As Boolean, _
                          ByRef PO_ErrMsg As String, _
                          ByRef PO_SaiWrnMsg As String) As Integer

        ' Stays -255 unless the end is reached; only the update and delete branches can replace it
        ' with -100 or -150 on the way out.
        WriteFromList = -255                            '関数戻り値（０で正常終了）
        Dim iRet As Integer                             'Function戻り値
        Dim blnTrnStart As Boolean = False              'トランザクション開始フラグ

        Try
            PO_ErrMsg = ""

            ' Nothing or an empty list counts as success and starts no transaction.
            If PI_HdList Is Nothing Then
                'データ無し
                Return 0
            ElseIf PI_HdList.Count = 0 Then
                'データ無し
                Return 0
            End If

            'トランザクション開始
            If PI_CanCommit Then
                ' With PI_CanCommit False the caller owns the transaction: none is started here
                ' and the Finally block does not roll back, so the caller must roll back after a
                ' failure.
                If m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                ' Set only after BeginTrans succeeded, so the Finally block rolls back only a
                ' transaction this method actually opened.
                blnTrnStart = True
            End If

            ' Headers are processed in list order and the first failure stops the loop; earlier
            ' headers are undone by the rollback only when this method owns the transaction.
            For i As Integer = 0 To PI_HdList.Count - 1

                '更新指示で処理を分岐
                Select Case PI_HdList(i).KousinSiji

                    ' Each one-slip call gets False for its commit flag, so all slips share the
                    ' single transaction opened here.
                    Case enmKouSiji.Add       '追加

                        '支払伝票データ追加
                        iRet = InsertOneDenpyo(PI_HdList(i), PI_MntYmd, False, PO_ErrMsg, PO_SaiWrnMsg)
                        ' A failed insert always leaves -255, even when InsertOneDenpyo itself
                        ' returned -100 or -150; PO_ErrMsg still carries that method's message.
                        If iRet <> 0 Then
                            '追加失敗の場合、処理を抜ける。
                            Exit Function
                        End If

                    ' The header is passed ByRef through the list's indexer; Visual Basic writes a
                    ' ByRef property argument back after the call, so changes made to the
                    ' structure reach the list element.
                    Case enmKouSiji.Upd       '更新

                        '支払伝票データ更新
                        iRet = UpdateOneDenpyo(PI_HdList(i), PI_MntYmd, False, PO_ErrMsg)
                        ' -100 (changed by another terminal) and -150 (already deleted) are passed
                        ' on so the caller can tell a concurrency conflict from any other failure,
                        ' which stays -255.
                        If iRet <> 0 Then
                            '失敗の場合、処理を抜ける。
                            If iRet = -150 Or iRet = -100 Then
                                ' Set just before Exit Function, so the Finally rollback still
                                ' runs with this code as the result.
                                WriteFromList = iRet
                            End If
                            Exit Function
                        End If

                    ' Same return rule as the update branch; a header marked Skip falls through
                    ' the Select and is left untouched.
                    Case enmKouSiji.Del       '削除

                        '支払伝票データ削除
                        iRet = DeleteOneDenpyo(PI_HdList(i), PI_MntYmd, False, PO_ErrMsg)
                        If iRet <> 0 Then
                            '失敗の場合、処理を抜ける。
                            If iRet = -150 Or iRet = -100 Then
                                WriteFromList = iRet
                            End If
                            Exit Function
                        End If

                End Select
            Next

            'トランザクションコミット
            If PI_CanCommit Then
                ' Clearing the flag after Commit keeps the Finally block from rolling back a
                ' transaction that is already finished.
                m_Com01.Commit()
                blnTrnStart = False
            End If

            '終了処理
            WriteFromList = 0

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                                    & sf.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) _
                                    & sf.GetMethod.Name

        Finally

            ' Runs on every exit path, including the early Exit Function calls, so any failure
            ' inside a transaction opened here undoes every slip written so far.
            If PI_CanCommit Then
                If blnTrnStart = True Then
                    'トランザクションロールバック
                    m_Com01.RollBack()
                    blnTrnStart = False
                End If
            End If

        End Try

    End Function

    ''' <summary>
    ''' 入力された支払データ１件分をデータベースへ追加する
    ''' </summary>
    ''' <param name="PI_HdStruct">[in]支払データ</param>
    ''' <param name="PI_MntYmd">[in]更新年月日()</param>
    ''' <param name="PI_CanCommit">[in]False:トランザクション処理を行わない</param>
    ''' <param name="PO_ErrMsg">[OUT]エラー時:エラーメッセージ</param>
    ''' <param name="PO_SaiWrnMsg">[OUT]採番範囲の警告メッセージ</param>
    ''' <returns>0:正常終了、0以外:異常終了 </returns>
    ''' <remarks></remarks>
    Public Function InsertOneDenpyo(ByRef PI_HdStruct As gtypShaHd, _
                                     ByVal PI_MntYmd As String, _
                                     ByVal PI_CanCommit As Boolean, _
                                     ByRef PO_ErrMsg As String, _
                                     ByRef PO_SaiWrnMsg As String
                                    ) As Integer

        ' -255 unless the end is reached; only a lock conflict replaces it with -100 or -150.
        InsertOneDenpyo = -255
        Dim FnRet As Integer
        Dim wkFlg As Boolean = False

        Try
            PO_ErrMsg = ""
            ' Cleared at the start of every call, so when WriteFromList adds several slips the
            ' caller ends up with the warning of the last one only.
            PO_SaiWrnMsg = ""

            '入力可能年月日自のチェックを行う
            If Trim(FK01.gunyINP_MIN_YMD) <> "" Then
                ' Runs before any transaction or numbering, so a date outside the allowed window
                ' costs nothing; an empty setting disables the check. The comparison is on strings
                ' and orders correctly only when both sides have the same fixed-width
                ' year-month-day form.
                If FK01.gunyINP_MIN_YMD > PI_HdStruct.DEN_YMD Then
                    PO_ErrMsg = "支払日には、入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
                    Exit Try
                End If
            End If

            '入力可能年月日至のチェックを行う
            If Trim(FK01.gunyINP_MAX_YMD) <> "" Then
                ' Upper bound of the same window; a slip dated exactly on the limit passes, since
                ' only a strictly greater date fails.
                If PI_HdStruct.DEN_YMD > FK01.gunyINP_MAX_YMD Then
                    PO_ErrMsg = "支払日には、入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"
                    Exit Try
                End If
            End If

            'トランザクション開始
            If PI_CanCommit Then
                ' Opened before numbering, so the numbering call and every write after it happen
                ' in the same transaction.
                If m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                wkFlg = True
            End If

            '採番処理を行う
            Dim stSaiban As typSaiban
            ' Numbering needs the slip date and returns the numbering method, the new DATA_NO, a
            ' slip number and the allowed range in stSaiban; a non-zero result ends the insert
            ' with the message already in PO_ErrMsg.
            FnRet = FK01.FK01_GetSaiban(True, _
                                        "3", _
                                        PI_HdStruct.DEN_YMD, _
                                        stSaiban.SAIBANHOU, _
                                        stSaiban.DATA_NO, _
                                        stSaiban.DEN_NO, _
                                        PO_ErrMsg, _
                                        stSaiban.MIN_NO, _
                                        stSaiban.MAX_NO)

            ' The number has to be assigned before the header insert, since every later statement
            ' uses PI_HdStruct.DATA_NO as its key.
            If FnRet <> 0 Then
                Exit Try
            Else
                '採取した番号を支払ヘッダに設定
                PI_HdStruct.DATA_NO = stSaiban.DATA_NO
                '手入力の場合は伝票Noは操作しない
                If stSaiban.SAIBANHOU <> FKDef.genmSaibanHou.Nyuryoku Then
                    ' For manual numbering the user's DEN_NO is kept; every other method
                    ' overwrites it. DATA_NO is replaced in both cases, and the caller sees both
                    ' because the structure is ByRef.
                    PI_HdStruct.DEN_NO = stSaiban.DEN_NO
                End If
            End If

            '行ロック(M42_SIRSK)
            'Commit前に行うこと。
            FnRet = Lock_M42_SIRSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.SIRSK_CD, PO_ErrMsg, PI_HdStruct.CNTER_Sir)
            ' Only a supplier counter mismatch (-100) or a missing supplier (-150) is passed back
            ' as its own code; a lock timeout or other failure stays -255.
            If FnRet <> 0 Then
                If FnRet = -150 Or FnRet = -100 Then
                    InsertOneDenpyo = FnRet
                End If
                Exit Try
            End If

            '-- ヘッダ処理-----------------------------------------------------
            FnRet = Insert_D81_SHA_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg)
            ' The header goes in before the lines, and its TOTAL_KIN and LINE_CNT are computed
            ' from the structure's line list rather than read back from the lines table.
            If FnRet <> 0 Then Exit Try

            '-- ボディ処理-----------------------------------------------------
            For i As Integer = 0 To PI_HdStruct.Bd.Count - 1

                ' In a new slip only Add lines are written; lines still marked Skip, Upd or Del
                ' are not inserted.
                Select Case PI_HdStruct.Bd(i).KousinSiji

                    Case enmKouSiji.Add                     '追加

                        ' The header's key is passed separately because the line structure holds
                        ' no KAISYA_CD or DATA_NO of its own.
                        FnRet = Insert_D82_SHA_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_HdStruct.Bd(i), PI_MntYmd, PO_ErrMsg)
                        If FnRet <> 0 Then Exit Try

                End Select
            Next

            '仕入先仕入支払累計の追加
            FnRet = Insert_R21_SIRSHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            ' Must run after all lines are stored, because Insert_R21_SIRSHA builds its rows with
            ' a SELECT over the stored lines of this DATA_NO.
            If FnRet <> 0 Then Exit Try

            '仕入先支払累計の追加
            FnRet = Insert_R22_SIHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If FnRet <> 0 Then Exit Try

            '履歴区分によって、履歴書込処理を行う
            If FK01.gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then
                'ヘッダデータ履歴追加
                FnRet = Insert_DR81_SHA_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, FKDef.genmLogKbn.Insert, PI_MntYmd, PO_ErrMsg)
                ' History is written after the data, so the log rows copy the just-inserted state;
                ' it only happens when the company setting turns history on.
                If FnRet <> 0 Then Exit Try

                'ボディデータ履歴追加
                FnRet = Insert_DR82_SHA_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, FKDef.genmLogKbn.Insert, PI_MntYmd, PO_ErrMsg)
                ' Copies every stored line of the slip in one statement, not only the lines added
                ' in this call.
                If FnRet <> 0 Then Exit Try
            End If

            'トランザクション終了
            If PI_CanCommit Then
                ' Flag cleared so the Finally block does not roll back the committed work.
                m_Com01.Commit()
                wkFlg = False
            End If

            ' MAX_NO 0 means the numbering call gave no upper limit, so no warning is produced.
            If stSaiban.MAX_NO <> 0 Then
                ' Warns when fewer than 50,000,000 numbers remain. Example: MAX_NO 99,999,999 and
                ' a new DATA_NO of 60,000,000 leave 39,999,999, so the message reports 39,999,999
                ' numbers left. The warning is built only after a successful save and does not
                ' change the return code.
                If stSaiban.MAX_NO - stSaiban.DATA_NO < 50000000 Then
                    PO_SaiWrnMsg = "*** 警告 ***" & vbCrLf & vbCrLf & "伝票分類＝支払のデータNoが、" & vbCrLf _
                        & "あと " & Format(stSaiban.MAX_NO - stSaiban.DATA_NO, "#,##0") & " 件で採番範囲の上限に達します。" & vbCrLf _
                        & vbCrLf & "システム担当者に連絡して下さい。"
                End If
            End If

            InsertOneDenpyo = 0

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                                    & sf.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) _
                                    & sf.GetMethod.Name

        Finally
            ' Any exit before the commit inside a transaction opened here, including date-check
            ' failures after BeginTrans, undoes the numbering and all writes made here.
            If PI_CanCommit Then
                If wkFlg Then
                    'トランザクションロールバック
                    m_Com01.RollBack()
                    wkFlg = False
                End If
            End If

        End Try
    End Function

    ''' <summary>
    ''' 入力された支払データ１件分でデータベースを更新する
    ''' </summary>
    ''' <param name="PI_HdStruct">支払データ</param>
    ''' <param name="PI_MntYmd">更新年月日</param>
    ''' <param name="PI_CanCommit">FALSE:コミット処理は行わない</param>
    ''' <returns>0:正常終了 0以外:異常終了</returns>
    ''' <remarks></remarks>
    Public Function UpdateOneDenpyo(ByRef PI_HdStruct As gtypShaHd, _
                                     ByVal PI_MntYmd As String, _
                                     ByVal PI_CanCommit As Boolean, _
                                     ByRef PO_ErrMsg As String _
                                    ) As Integer

        ' -255 unless the end is reached; only the two lock calls can replace it with -100 or
        ' -150.
        UpdateOneDenpyo = -255
        Dim FnRet As Integer
        Dim wkFlg As Boolean = False

        Try
            PO_ErrMsg = ""

            '入力可能年月日自のチェックを行う
            If Trim(FK01.gunyINP_MIN_YMD) <> "" Then
                ' The same date window as for inserts; the check uses the date now in the
                ' structure, so an edited date is tested, not the stored one.
                If FK01.gunyINP_MIN_YMD > PI_HdStruct.DEN_YMD Then
                    PO_ErrMsg = "支払日には、入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
                    Exit Try
                End If
            End If

            '入力可能年月日至のチェックを行う
            If Trim(FK01.gunyINP_MAX_YMD) <> "" Then
                If PI_HdStruct.DEN_YMD > FK01.gunyINP_MAX_YMD Then
                    PO_ErrMsg = "支払日には、入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"
                    Exit Try
                End If
            End If

            'トランザクション開始
            If PI_CanCommit Then
                ' With PI_CanCommit False the caller's transaction is used and nothing is
                ' committed or rolled back here.
                If m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                wkFlg = True
            End If

            '行ロック仕入先マスタ
            FnRet = Lock_M42_SIRSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.SIRSK_CD, PO_ErrMsg, PI_HdStruct.CNTER_Sir)
            ' The supplier is locked first, then the header, the same order as in DeleteOneDenpyo;
            ' keeping one order across methods matters when two terminals lock the same pair.
            If FnRet <> 0 Then
                If FnRet = -150 Or FnRet = -100 Then
                    UpdateOneDenpyo = FnRet
                End If
                Exit Try
            End If

            '-- ヘッダ処理-----------------------------------------------------
            '行ロック（支払データヘッダ）
            FnRet = Lock_D81_SHA_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.CNTER)
            ' Passing the header's CNTER makes this an optimistic check: if another save changed
            ' the row after it was read, the stored counter differs and the update stops with
            ' -100.
            If FnRet <> 0 Then
                If FnRet = -150 Or FnRet = -100 Then
                    UpdateOneDenpyo = FnRet
                End If
                Exit Try
            End If

            '支払データヘッダ更新
            FnRet = Update_D81_SHA_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg)
            ' Rewrites every editable header column and adds one to CNTER; KAISYA_CD, DATA_NO and
            ' TRK_YMD keep their stored values.
            If FnRet <> 0 Then Exit Try

            ' The slip's old total rows are removed before the lines change and rebuilt from the
            ' new lines below, so the totals never hold both the old and new amounts.
            FnRet = Delete_R21_SIRSHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If FnRet <> 0 Then Exit Try

            ' Same rebuild for R22_SIHA; both deletes only match rows whose DEN_BNR_CD is '3'.
            FnRet = Delete_R22_SIHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If FnRet <> 0 Then Exit Try

            '-- ボディ処理-----------------------------------------------------

            For i As Integer = 0 To PI_HdStruct.Bd.Count - 1

                ' Each line is handled by its own flag; Skip lines stay as stored but still count
                ' in the rebuilt totals because those are read from the table.
                Select Case PI_HdStruct.Bd(i).KousinSiji

                    Case enmKouSiji.Add                     '追加

                        'データ追加

                        FnRet = Insert_D82_SHA_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_HdStruct.Bd(i), PI_MntYmd, PO_ErrMsg)
                        ' New lines are inserted with the MEI_SEQ already in the structure, so
                        ' that number must not already exist for this DATA_NO or the insert fails
                        ' with a duplicate-key message.
                        If FnRet <> 0 Then Exit Try

                    Case enmKouSiji.Upd                     '更新

                        'データ更新

                        FnRet = Update_D82_SHA_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_HdStruct.Bd(i), PI_MntYmd, PO_ErrMsg)
                        ' Matches on DATA_NO and MEI_SEQ; a line whose row no longer exists fails
                        ' with "no data" and -255.
                        If FnRet <> 0 Then Exit Try

                    Case enmKouSiji.Del                     '削除

                        'データ削除

                        FnRet = Delete_D82_SHA_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.Bd(i).MEI_SEQ)
                        ' Passing MEI_SEQ restricts the delete to that one line; without it the
                        ' helper would delete every line of the slip.
                        If FnRet <> 0 Then Exit Try

                End Select

            Next

            '仕入先仕入支払累計の追加
            FnRet = Insert_R21_SIRSHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            ' Totals are rebuilt from the lines table after all line changes, so they reflect the
            ' final stored state.
            If FnRet <> 0 Then Exit Try

            '仕入先支払累計の追加
            FnRet = Insert_R22_SIHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If FnRet <> 0 Then Exit Try


            '履歴区分によって、履歴書込処理を行う
            If FK01.gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then
                'ヘッダデータ履歴追加
                FnRet = Insert_DR81_SHA_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, FKDef.genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                ' History is logged after the update so the copies show the new values, with the
                ' update log type.
                If FnRet <> 0 Then Exit Try

                'ボディデータ履歴追加
                FnRet = Insert_DR82_SHA_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, FKDef.genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                If FnRet <> 0 Then Exit Try
            End If

            'トランザクション終了
            If PI_CanCommit Then
                ' Flag cleared so the Finally block does not roll back the committed work.
                m_Com01.Commit()
                wkFlg = False
            End If

            UpdateOneDenpyo = 0

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                                    & sf.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) _
                                    & sf.GetMethod.Name

        Finally
            If PI_CanCommit Then
                If wkFlg Then
                    'トランザクションロールバック
                    m_Com01.RollBack()
                    wkFlg = False
                End If
            End If

        End Try
    End Function

    ''' <summary>
    ''' 指定された支払データ１件分をデータベースから削除する
    ''' </summary>
    ''' <param name="PI_HdStruct">[IN]支払データ</param>
    ''' <param name="PI_MntYmd">[IN]更新年月日</param>
    ''' <param name="PI_CanCommit">[IN]FALSE:コミット処理は行わない</param>
    ''' <param name="PO_ErrMsg">[OUT]エラー時:エラーメッセージ</param>
    ''' <returns>0:正常終了 0以外:異常終了</returns>
    ''' <remarks></remarks>
    Public Function DeleteOneDenpyo(ByRef PI_HdStruct As gtypShaHd, _
                                     ByVal PI_MntYmd As String, _
                                     ByVal PI_CanCommit As Boolean, _
                                     ByRef PO_ErrMsg As String _
                                    ) As Integer

        ' -255 unless the end is reached; only the lock calls can return -100 or -150 instead.
        DeleteOneDenpyo = -255
        Dim FnRet As Integer
        Dim wkFlg As Boolean = False

        Try
            PO_ErrMsg = ""

            '入力可能年月日自のチェックを行う
            If Trim(FK01.gunyINP_MIN_YMD) <> "" Then
                ' A slip dated outside the allowed window cannot be deleted, for the same reason
                ' it could not be entered there.
                If FK01.gunyINP_MIN_YMD > PI_HdStruct.DEN_YMD Then
                    PO_ErrMsg = "支払日には、入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ指定可能です。"
                    Exit Try
                End If
            End If

            '入力可能年月日至のチェックを行う
            If Trim(FK01.gunyINP_MAX_YMD) <> "" Then
                If PI_HdStruct.DEN_YMD > FK01.gunyINP_MAX_YMD Then
                    PO_ErrMsg = "支払日には、入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"
                    Exit Try
                End If
            End If


            'トランザクション開始
            If PI_CanCommit Then
                If m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                wkFlg = True
            End If

            '仕入先マスタの行ロック
            FnRet = Lock_M42_SIRSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.SIRSK_CD, PO_ErrMsg, PI_HdStruct.CNTER_Sir)
            ' The supplier is locked even though no supplier data changes, keeping the same lock
            ' order as the insert and update paths.
            If FnRet <> 0 Then
                If FnRet = -150 Or FnRet = -100 Then
                    DeleteOneDenpyo = FnRet
                End If
                Exit Try
            End If

            '行ロック（支払データヘッダ）
            FnRet = Lock_D81_SHA_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.CNTER)
            ' Uses the header's CNTER so a slip changed after it was read cannot be deleted from
            ' stale data.
            If FnRet <> 0 Then
                If FnRet = -150 Or FnRet = -100 Then
                    DeleteOneDenpyo = FnRet
                End If
                Exit Try
            End If

            '履歴区分によって、履歴書込処理を行う（削除する前に行う）
            If FK01.gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then
                'ヘッダデータ履歴追加
                FnRet = Insert_DR81_SHA_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, FKDef.genmLogKbn.Delete, PI_MntYmd, PO_ErrMsg)
                ' Must run before the deletes, because the log inserts copy the rows that are
                ' still in D81_SHA_HD and D82_SHA_BD; after the delete they would copy nothing.
                If FnRet <> 0 Then Exit Try

                'ボディデータ履歴追加
                FnRet = Insert_DR82_SHA_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, FKDef.genmLogKbn.Delete, PI_MntYmd, PO_ErrMsg)
                If FnRet <> 0 Then Exit Try
            End If

            '支払ヘッダの削除
            FnRet = Delete_D81_SHA_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            ' The header's delete result is not checked for a row count, so a slip already gone at
            ' this point still counts as success; the header lock above is what fails with -150
            ' for a missing slip.
            If FnRet <> 0 Then Exit Try

            '支払ボディの削除
            FnRet = Delete_D82_SHA_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            ' Called without MEI_SEQ, so every line of the slip is removed whatever the
            ' structure's line list holds.
            If FnRet <> 0 Then Exit Try

            '仕入先仕入支払累計を減らす
            FnRet = Delete_R21_SIRSHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            ' Removes this slip's rows from the supplier purchase/payment totals; only rows with
            ' DEN_BNR_CD '3' are matched.
            If FnRet <> 0 Then Exit Try

            '仕入先支払累計を減らす

            FnRet = Delete_R22_SIHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            ' Same for the payment totals table.
            If FnRet <> 0 Then Exit Try

            '仕入消込データを削除
            FnRet = Delete_D36_SIR_KESI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            ' Uses the two-argument-plus-message overload, which deletes every clearing row that
            ' points at this payment DATA_NO.
            If FnRet <> 0 Then Exit Try

            'トランザクション終了
            If PI_CanCommit Then
                m_Com01.Commit()
                wkFlg = False
            End If

            DeleteOneDenpyo = 0

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                                    & sf.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) _
                                    & sf.GetMethod.Name

        Finally
            If PI_CanCommit Then
                If wkFlg Then
                    'トランザクションロールバック
                    m_Com01.RollBack()
                    wkFlg = False
                End If
            End If
        End Try
    End Function

    ''' <summary>
    ''' 仕入先マスタに行ロックをかける
    ''' </summary>
    ''' <param name="PI_KaisyaCd">[IN]会社コード </param>
    ''' <param name="PI_SirskCd">[IN]仕入先コード</param>
    ''' <param name="PO_ErrMsg">[OUT]エラー時:エラーメッセージ</param>
    ''' <param name="PI_OldCnter">[IN]変更前CNTER</param>
    ''' <returns>0:正常終了 0以外:異常終了</returns>
    ''' <remarks></remarks>
    Public Function Lock_M42_SIRSK(ByVal PI_KaisyaCd As String, _
                                   ByVal PI_SirskCd As String, _
                                   ByRef PO_ErrMsg As String, _
                                   Optional ByVal PI_OldCnter As Integer = -1) As Integer
        ' Returns 0 when locked and unchanged, -100 when the counter moved, -150 when the row no
        ' longer exists, and -255 for a lock timeout or any other failure.
        Lock_M42_SIRSK = -255 '関数戻り値（０で正常終了）

        Dim sRet As Com01Def.Com01Err
        Dim sqlString As String
        Dim ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            '行ロック
            sqlString = ""
            ' UPDLOCK keeps an update lock on the selected row until the surrounding transaction
            ' ends, so another terminal taking the same lock waits or fails until this one commits
            ' or rolls back; outside a transaction the lock is released at once.
            sqlString &= "SELECT CNTER FROM M42_SIRSK WITH (UPDLOCK) "
            sqlString &= "WHERE "
            sqlString &= " SIRSK_CD = '" & EscSql(PI_SirskCd) & "' AND "
            sqlString &= " KAISYA_CD = '" & EscSql(PI_KaisyaCd) & "' "

            ds = New DataSet
            sRet = m_Com01.ExecuteAdapter(sqlString, ds, "")
            ' A lock conflict reported by the adapter keeps the -255 code; only the counter and
            ' missing-row cases get their own codes.
            If sRet = Com01Def.Com01Err.LockErr Then
                'ロックできない場合、他端末使用中。
                PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" _
                            & vbCrLf & "(仕入先マスタ　仕入先コード[" & PI_SirskCd & "])"

                Exit Function
            Else
                Select Case sRet
                    ' The row was locked; the counter test runs only when the caller supplied a
                    ' version.
                    Case Com01Def.Com01Err.Ok
                        '行ロックの処理はうまくいっている
                        If PI_OldCnter <> -1 Then
                            '行ロック後のカウンタが変わっていれば、他端末で更新された
                            If CInt(ds.Tables(0).Rows(0)("CNTER")) <> PI_OldCnter Then
                                ' Example: the slip was read when the supplier counter was 4, and
                                ' another save raised it to 5, so 5 <> 4 and the write is refused
                                ' with -100.
                                Lock_M42_SIRSK = -100
                                PO_ErrMsg = "対象の仕入先マスタに対して他端末もしくは自端末から更新処理が行われています。" _
                                              & vbCrLf & "(仕入先マスタ　仕入先コード[" & PI_SirskCd & "])"
                                Exit Function
                            End If
                        End If

                    Case Com01Def.Com01Err.Inv
                        '該当レコードが削除されている
                        Lock_M42_SIRSK = -150
                        ' Com01Err.Inv is treated as the supplier row having been deleted, which
                        ' gives -150 so callers can report it apart from other failures.
                        PO_ErrMsg = "対象の仕入先マスタは他端末もしくは自端末により削除されています。" _
                                    & vbCrLf & "(仕入先マスタ　仕入先コード[" & PI_SirskCd & "])"
                        Exit Function

                    ' Any other adapter result ends with -255 and a generic lock message.
                    Case Else
                        '該当レコードのロック失敗
                        PO_ErrMsg = "対象の仕入先マスタのロックに失敗しました。" _
                                & vbCrLf & "(仕入先マスタ　仕入先コード[" & PI_SirskCd & "])"
                        Exit Function
                End Select
            End If

            ' Reached only when the row is locked and, if checked, unchanged.
            Lock_M42_SIRSK = 0

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                                    & sf.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) _
                                    & sf.GetMethod.Name

        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    ''' <summary>
    ''' 支払データヘッダに行ロックをかける
    ''' </summary>
    ''' <param name="PI_KaisyaCd">[IN]会社コード</param>
    ''' <param name="PI_DataNo">[IN]データNo</param>
    ''' <param name="PO_ErrMsg">[OUT]エラー時:エラーメッセージ</param>
    ''' <param name="PI_OldCnter">[IN]変更前CNTER</param>
    ''' <returns>0:正常終了 0以外:異常終了</returns>
    ''' <remarks></remarks>
    Public Function Lock_D81_SHA_HD(ByVal PI_KaisyaCd As String, _
                                    ByVal PI_DataNo As Integer, _
                                    ByRef PO_ErrMsg As String, _
                                    Optional ByVal PI_OldCnter As Integer = -1) As Integer
        ' Same contract as Lock_M42_SIRSK: 0 locked and unchanged, -100 counter moved, -150 row
        ' gone, -255 anything else.
        Lock_D81_SHA_HD = -255 '関数戻り値（０で正常終了）

        Dim sRet As Com01Def.Com01Err
        Dim sqlString As String
        Dim ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            '行ロック
            sqlString = ""
            ' Locks the header row until the transaction ends; the supplier row is already locked
            ' by the callers at this point.
            sqlString &= "SELECT CNTER FROM D81_SHA_HD WITH (UPDLOCK) "
            sqlString &= "WHERE "
            ' DATA_NO is an integer and is written unquoted, while the company code is escaped and
            ' quoted.
            sqlString &= " DATA_NO = " & PI_DataNo & " AND "
            sqlString &= " KAISYA_CD = '" & EscSql(PI_KaisyaCd) & "' "

            ds = New DataSet
            sRet = m_Com01.ExecuteAdapter(sqlString, ds, "")
            If sRet = Com01Def.Com01Err.LockErr Then
                'ロックできない場合、他端末使用中。
                PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" _
                            & vbCrLf & "(支払データヘッダ　データNo[" & PI_DataNo & "])"

                Exit Function
            Else
                Select Case sRet
                    Case Com01Def.Com01Err.Ok
                        '行ロックの処理はうまくいっている
                        If PI_OldCnter <> -1 Then
                            '行ロック後のカウンタが変わっていれば、他端末で更新された
                            If CInt(ds.Tables(0).Rows(0)("CNTER")) <> PI_OldCnter Then
                                ' Example: a header read with CNTER 2 that another save moved to 3
                                ' fails here with -100.
                                Lock_D81_SHA_HD = -100
                                PO_ErrMsg = "対象の支払データに対して他端末もしくは自端末から更新処理が行われています。" _
                                              & vbCrLf & "(支払データヘッダ　データNo[" & PI_DataNo & "])"
                                Exit Function
                            End If
                        End If

                    ' No row for this DATA_NO and company is reported as deleted by someone else,
                    ' with -150.
                    Case Com01Def.Com01Err.Inv
                        '該当レコードが削除されている
                        Lock_D81_SHA_HD = -150
                        PO_ErrMsg = "対象の支払データは他端末もしくは自端末により削除されています。" _
                                    & vbCrLf & "(支払データヘッダ　データNo[" & PI_DataNo & "])"
                        Exit Function

                    Case Else
                        '該当レコードのロック失敗
                        PO_ErrMsg = "対象の支払データのロックに失敗しました。" _
                                & vbCrLf & "(支払データヘッダ　データNo[" & PI_DataNo & "])"
                        Exit Function
                End Select
            End If

            Lock_D81_SHA_HD = 0

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                                    & sf.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) _
                                    & sf.GetMethod.Name

        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    ''' <summary>
    ''' 支払データヘッダへ追加する
    ''' </summary>
    ''' <param name="PI_HdStruct">[IN]追加するデータ</param>
    ''' <param name="PI_MntYmd">[IN]更新年月日</param>
    ''' <param name="PO_ErrMsg">[OUT]エラー時:エラーメッセージ</param>
    ''' <returns>0:正常終了 0以外:異常終了</returns>
    ''' <remarks></remarks>
    Public Function Insert_D81_SHA_HD(ByRef PI_HdStruct As gtypShaHd, _
                                      ByVal PI_MntYmd As String, _
                                      ByRef PO_ErrMsg As String) As Integer

        ' -255 for every failure, including a duplicate key; the kind of failure is carried only
        ' in PO_ErrMsg.
        Insert_D81_SHA_HD = -255 '関数戻り値（０で正常終了）

        Try
            PO_ErrMsg = ""

            '-- 支払ヘッダ部-------------------------------------
            Dim sRet As Com01Def.Com01Err

            '追加
            Dim sqlString As String = ""

            '-- ヘッダーの追加
            sqlString = ""
            ' Writes the header with the DATA_NO already assigned by numbering; KAISYA_CD comes
            ' from the structure, not from FK01.gstrKaiCd.
            sqlString &= "INSERT INTO D81_SHA_HD ("
            sqlString &= " KAISYA_CD, "
            sqlString &= " DATA_NO, "
            sqlString &= " SETL_YMD, "
            sqlString &= " MON_SIMYMD, "
            sqlString &= " DEN_YMD, "
            sqlString &= " DEN_NO, "
            sqlString &= " SIHSK_CD, "
            sqlString &= " SIRSK_CD, "
            sqlString &= " TAN_CD, "
            sqlString &= " BUKA_CD, "
            sqlString &= " JIGYOU_CD, "
            sqlString &= " SIME_YMD, "
            sqlString &= " SHADEN_SYU_FL, "
            sqlString &= " TEKI_CD, "
            sqlString &= " TEKI_NM, "
            sqlString &= " FILE_PATH, "
            sqlString &= " TENSO_FL, "
            sqlString &= " FB_FL, "
            sqlString &= " TOTAL_KIN, "
            sqlString &= " LINE_CNT, "
            sqlString &= " MNT_PG_ID, "
            sqlString &= " MNT_PC_NM, "
            sqlString &= " TRK_YMD, "
            sqlString &= " MNT_YMD, "
            sqlString &= " CHG_YMD, "
            sqlString &= " INPMAN, "
            sqlString &= " CNTER "
            sqlString &= ") VALUES ("
            sqlString &= " '" & EscSql(PI_HdStruct.KAISYA_CD) & "', "
            sqlString &= " " & PI_HdStruct.DATA_NO & ", "
            sqlString &= " '" & EscSql(PI_HdStruct.SETL_YMD) & "', "
            sqlString &= " '" & EscSql(PI_HdStruct.MON_SIMYMD) & "', "
            sqlString &= " '" & EscSql(PI_HdStruct.DEN_YMD) & "', "
            sqlString &= " " & PI_HdStruct.DEN_NO & ", "
            sqlString &= " '" & EscSql(PI_HdStruct.SIHSK_CD) & "', "
            sqlString &= " '" & EscSql(PI_HdStruct.SIRSK_CD) & "', "
            sqlString &= " '" & EscSql(PI_HdStruct.TAN_CD) & "', "
            sqlString &= " '" & EscSql(PI_HdStruct.BUKA_CD) & "', "
            sqlString &= " '" & EscSql(PI_HdStruct.JIGYOU_CD) & "', "
            sqlString &= " '" & EscSql(PI_HdStruct.SIME_YMD) & "', "
            ' The same fixed SHADEN_SYU_FL value is written on every insert and update, whatever
            ' the structure holds.
            sqlString &= " " & CInt(FKDef.genmSHADEN_SYU_FL.KOMI) & ", "
            sqlString &= " '" & EscSql(PI_HdStruct.TEKI_CD) & "', "
            ' The N prefix makes the literal Unicode, for the free-text columns; code columns are
            ' written as plain literals.
            sqlString &= " N'" & EscSql(PI_HdStruct.TEKI_NM) & "', "
            sqlString &= " N'" & EscSql(PI_HdStruct.FILE_PATH) & "', "
            sqlString &= " " & CInt(PI_HdStruct.TENSO_FL) & ", "
            sqlString &= " " & PI_HdStruct.FB_FL & ", "

            ' TOTAL_KIN and LINE_CNT are derived from the in-memory line list at write time rather
            ' than stored on the structure.
            Dim ShaLine As Integer = 0
            Dim ShaKin As Decimal = 0
            For i As Integer = 0 To PI_HdStruct.Bd.Count - 1
                ' Lines marked Del are left out of both the total and the count, and lines with
                ' DelChk set are left out too.
                If PI_HdStruct.Bd(i).KousinSiji <> enmKouSiji.Del Then
                    If Not PI_HdStruct.Bd(i).DelChk Then
                        Select Case PI_HdStruct.Bd(i).DENKU_CD

                            ' A line with code "311" is still counted in LINE_CNT but adds nothing
                            ' to TOTAL_KIN. Example: lines (KIN 1000, code 101), (KIN 200, code
                            ' 311) and (KIN 500, DelChk True) give TOTAL_KIN 1000 and LINE_CNT 2.
                            Case "311"
                            Case Else
                                ShaKin += PI_HdStruct.Bd(i).KIN
                        End Select
                    End If

                    ' Counted separately from the amount test so that "311" lines are included in
                    ' the line count.
                    If Not PI_HdStruct.Bd(i).DelChk Then
                        ShaLine = ShaLine + 1
                    End If
                End If
            Next
            ' The Decimal and Integer values are turned into text by string concatenation and
            ' written unquoted.
            sqlString &= " " & ShaKin & ", "
            sqlString &= " " & ShaLine & ", "

            ' Program id and terminal name mark the last writer; TRK_YMD, MNT_YMD and CHG_YMD all
            ' get PI_MntYmd on creation.
            sqlString &= " 'C22', "
            sqlString &= " N'" & EscSql(FK01.gstrTanmatuName) & "', "
            sqlString &= " '" & EscSql(PI_MntYmd) & "', "
            sqlString &= " '" & EscSql(PI_MntYmd) & "', "
            sqlString &= " '" & EscSql(PI_MntYmd) & "', "
            sqlString &= " '" & EscSql(PI_HdStruct.INPMAN) & "', "
            ' New headers start at version 0; each update adds one, which is what the lock methods
            ' compare.
            sqlString &= " 0 "
            sqlString &= ") "

            Dim RecCnt As Integer = 0
            sRet = m_Com01.RunSql(sqlString, RecCnt)
            ' A duplicate DATA_NO gives its own message; like the lock conflict and every other
            ' error, it leaves -255.
            If sRet = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" _
                            & vbCrLf & "(支払データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                Exit Function
            ElseIf sRet = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" _
                            & vbCrLf & "(支払データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                Exit Function
            ElseIf sRet <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "支払データヘッダの追加に失敗しました。" _
                            & vbCrLf & "(支払データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                Exit Function
            End If

            Insert_D81_SHA_HD = 0

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                                    & sf.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) _
                                    & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 支払データヘッダを更新する
    ''' </summary>
    ''' <param name="PI_HdStruct">[IN]更新するデータ</param>
    ''' <param name="PI_MntYmd">[IN]更新年月日</param>
    ''' <param name="PO_ErrMsg">[OUT]エラー時:エラーメッセージ</param>
    ''' <returns>0:正常終了 0以外:異常終了</returns>
    ''' <remarks></remarks>
    Public Function Update_D81_SHA_HD(ByRef PI_HdStruct As gtypShaHd, _
                                      ByVal PI_MntYmd As String, _
                                      ByRef PO_ErrMsg As String) As Integer

        ' -255 for every failure, including zero rows updated.
        Update_D81_SHA_HD = -255 '関数戻り値（０で正常終了）

        Try
            PO_ErrMsg = ""

            '-- 支払ヘッダ部-------------------------------------
            Dim sRet As Com01Def.Com01Err

            '更新
            Dim sqlString As String = ""


            '-- データ更新-----------------------------------------------------


            '-- ヘッダーの更新
            sqlString = ""
            ' The statement sets every editable column from the structure, so fields the caller
            ' did not load are written back as whatever the structure holds.
            sqlString &= "UPDATE D81_SHA_HD SET "
            ' KAISYA_CD and DATA_NO are only in the WHERE clause and TRK_YMD is not touched, so
            ' the original registration date survives every update.
            sqlString &= " SETL_YMD = '" & EscSql(PI_HdStruct.SETL_YMD) & "', "
            sqlString &= " MON_SIMYMD = '" & EscSql(PI_HdStruct.MON_SIMYMD) & "', "
            sqlString &= " DEN_YMD = '" & EscSql(PI_HdStruct.DEN_YMD) & "', "
            sqlString &= " DEN_NO = " & PI_HdStruct.DEN_NO & ", "
            sqlString &= " SIHSK_CD = '" & EscSql(PI_HdStruct.SIHSK_CD) & "', "
            sqlString &= " SIRSK_CD = '" & EscSql(PI_HdStruct.SIRSK_CD) & "', "
            sqlString &= " TAN_CD = '" & EscSql(PI_HdStruct.TAN_CD) & "', "
            sqlString &= " BUKA_CD = '" & EscSql(PI_HdStruct.BUKA_CD) & "', "
            sqlString &= " JIGYOU_CD = '" & EscSql(PI_HdStruct.JIGYOU_CD) & "', "
            sqlString &= " SIME_YMD = '" & EscSql(PI_HdStruct.SIME_YMD) & "', "
            sqlString &= " SHADEN_SYU_FL = " & CInt(FKDef.genmSHADEN_SYU_FL.KOMI) & ", "
            sqlString &= " TEKI_CD = '" & EscSql(PI_HdStruct.TEKI_CD) & "', "
            sqlString &= " TEKI_NM = N'" & EscSql(PI_HdStruct.TEKI_NM) & "', "
            sqlString &= " FILE_PATH = N'" & EscSql(PI_HdStruct.FILE_PATH) & "', "
            sqlString &= " TENSO_FL = " & CInt(PI_HdStruct.TENSO_FL) & ", "
            sqlString &= " FB_FL = " & PI_HdStruct.FB_FL & ", "

            Dim ShaLine As Integer = 0
            Dim ShaKin As Decimal = 0
            For i As Integer = 0 To PI_HdStruct.Bd.Count - 1
                If PI_HdStruct.Bd(i).KousinSiji <> enmKouSiji.Del Then
                    If Not PI_HdStruct.Bd(i).DelChk Then
                        Select Case PI_HdStruct.Bd(i).DENKU_CD

                            Case "311"
                            Case Else
                                ShaKin += PI_HdStruct.Bd(i).KIN
                        End Select
                    End If
                    If Not PI_HdStruct.Bd(i).DelChk Then
                        ShaLine = ShaLine + 1
                    End If
                End If
            Next
            ' Recomputed with the same rule as the insert: non-Del, non-DelChk lines, amount
            ' without code "311".
            sqlString &= " TOTAL_KIN = " & ShaKin & ", "
            sqlString &= " LINE_CNT = " & ShaLine & ", "


            sqlString &= " MNT_PG_ID = 'C22', "
            sqlString &= " MNT_PC_NM = N'" & EscSql(FK01.gstrTanmatuName) & "', "
            sqlString &= " MNT_YMD = '" & EscSql(PI_MntYmd) & "', "
            sqlString &= " CHG_YMD = '" & EscSql(PI_MntYmd) & "', "
            sqlString &= " INPMAN = '" & EscSql(PI_HdStruct.INPMAN) & "', "
            ' Computed by the database from the stored value, so the new version is one more than
            ' whatever is in the row at that moment.
            sqlString &= " CNTER = (CNTER + 1) "
            sqlString &= "WHERE "
            ' The company comes from the structure here, while reads filter on FK01.gstrKaiCd;
            ' both must agree for the row to be found.
            sqlString &= " DATA_NO = " & PI_HdStruct.DATA_NO & " AND "
            sqlString &= " KAISYA_CD = '" & EscSql(PI_HdStruct.KAISYA_CD) & "' "
            Dim RecCnt As Integer = 0
            sRet = m_Com01.RunSql(sqlString, RecCnt)
            ' For an UPDATE, Ok with zero rows means nothing matched; that case is turned into a
            ' "no data" failure here instead of a silent success.
            If sRet = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" _
                            & vbCrLf & "(支払データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                Exit Function

            ElseIf sRet = Com01Def.Com01Err.Ok Then
                '該当データがなければ.Ok
                '更新したレコード数をチェック
                If RecCnt = 0 Then
                    'データなし
                    PO_ErrMsg = "更新データがありませんでした。" _
                    & vbCrLf & "(支払データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    Exit Function
                End If
            Else
                PO_ErrMsg = "支払データヘッダの更新に失敗しました。" _
                    & vbCrLf & "(支払データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                Exit Function
            End If

            Update_D81_SHA_HD = 0

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                                    & sf.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) _
                                    & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 支払データヘッダを削除する
    ''' </summary>
    ''' <param name="PI_KaisyaCd">[IN]会社コード</param>
    ''' <param name="PI_DataNo">[IN]データNo</param>
    ''' <param name="PO_ErrMsg">[OUT]エラー時:エラーメッセージ</param>
    ''' <returns>0:正常終了 0以外:異常終了</returns>
    ''' <remarks></remarks>
    Public Function Delete_D81_SHA_HD(ByVal PI_KaisyaCd As String, _
                                      ByVal PI_DataNo As Integer, _
                                      ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 even if no row matched; only adapter errors fail.
        Delete_D81_SHA_HD = -255 '関数戻り値（０で正常終了）

        Try
            PO_ErrMsg = ""

            '-- 支払ヘッダ部-------------------------------------
            Dim sRet As Com01Def.Com01Err

            '削除
            Dim sqlString As String = ""


            '-- ヘッダーから削除
            sqlString = ""
            ' Only the header is removed; the caller deletes the lines, totals and clearing rows
            ' separately, in the same transaction.
            sqlString &= "DELETE FROM D81_SHA_HD "
            sqlString &= "WHERE "
            sqlString &= " DATA_NO = " & PI_DataNo & " AND "
            sqlString &= " KAISYA_CD = '" & EscSql(PI_KaisyaCd) & "' "
            Dim RecCnt As Integer = 0
            sRet = m_Com01.RunSql(sqlString, RecCnt)
            ' The messages for this delete use the same "could not update" wording as the update
            ' methods.
            If sRet = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" _
                            & vbCrLf & "(支払データヘッダ　データNo[" & PI_DataNo & "])"
                Exit Function

            ElseIf sRet <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "支払データヘッダの更新に失敗しました。" _
                    & vbCrLf & "(支払データヘッダ　データNo[" & PI_DataNo & "])"
                Exit Function
            End If

            Delete_D81_SHA_HD = 0

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                                    & sf.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) _
                                    & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 支払データボディへ追加する
    ''' </summary>
    ''' <param name="PI_KaisyaCd">[IN]会社コード</param>
    ''' <param name="PI_DataNo">[IN]支払データNo</param>
    ''' <param name="PI_BdStruct">[IN]追加する支払データ</param>
    ''' <param name="PI_MntYmd">[IN]更新年月日時</param>
    ''' <param name="PO_ErrMsg">[OUT]エラー時:エラーメッセージ</param>
    ''' <returns>0:正常終了 0以外:異常終了</returns>
    ''' <remarks></remarks>
    Public Function Insert_D82_SHA_BD(ByVal PI_KaisyaCd As String, _
                                       ByVal PI_DataNo As Integer, _
                                       ByRef PI_BdStruct As gtypShaBd, _
                                       ByVal PI_MntYmd As String, _
                                       ByRef PO_ErrMsg As String) As Integer

        ' -255 for every failure; a duplicate MEI_SEQ, a lock conflict and other errors differ
        ' only in PO_ErrMsg.
        Insert_D82_SHA_BD = -255 '関数戻り値（０で正常終了）

        Try
            PO_ErrMsg = ""

            '-- 支払ボディ部-------------------------------------
            Dim sRet As Com01Def.Com01Err

            '追加
            Dim sqlString As String = ""


            '-- ボディーの追加
            sqlString = ""
            ' The company and DATA_NO come from the parameters, and the line structure supplies
            ' everything else.
            sqlString &= "INSERT INTO D82_SHA_BD ("
            sqlString &= " KAISYA_CD, "
            sqlString &= " DATA_NO, "
            sqlString &= " MEI_SEQ, "
            sqlString &= " LINE_NO, "
            sqlString &= " DENKU_CD, "
            sqlString &= " KIN, "
            sqlString &= " ZEIOFF, "
            sqlString &= " ZEI, "
            sqlString &= " KAIK_KIN, "
            sqlString &= " KAIK_ZEIOFF, "
            sqlString &= " KAIK_ZEI, "
            sqlString &= " MIHA_KIN, "
            sqlString &= " MIHA_ZEIOFF, "
            sqlString &= " MIHA_ZEI, "
            sqlString &= " KAZEI_CD, "
            sqlString &= " ZEIRIT, "
            sqlString &= " TEG_NO, "
            sqlString &= " FUR_YMD, "
            sqlString &= " TEG_YMD, "
            sqlString &= " KOZA_CD, "
            sqlString &= " BIKOU, "
            sqlString &= " TOKSK_CD, "
            sqlString &= " CHECK_MK, "
            sqlString &= " MNT_PG_ID, "
            sqlString &= " MNT_PC_NM, "
            sqlString &= " TRK_YMD, "
            sqlString &= " MNT_YMD, "
            sqlString &= " CHG_YMD, "
            sqlString &= " INPMAN, "
            sqlString &= " CNTER "
            sqlString &= ") VALUES ("
            sqlString &= " '" & EscSql(PI_KaisyaCd) & "', "
            sqlString &= " " & PI_DataNo & ", "
            ' MEI_SEQ is taken from the structure as-is; this method does not assign sequence
            ' numbers.
            sqlString &= " " & PI_BdStruct.MEI_SEQ & ", "
            sqlString &= " " & PI_BdStruct.LINE_NO & ", "
            sqlString &= " '" & EscSql(PI_BdStruct.DENKU_CD) & "', "
            sqlString &= " " & PI_BdStruct.KIN & ", "
            sqlString &= " " & PI_BdStruct.ZEIOFF & ", "
            sqlString &= " " & PI_BdStruct.ZEI & ", "
            sqlString &= " " & PI_BdStruct.KAIK_KIN & ", "
            sqlString &= " " & PI_BdStruct.KAIK_ZEIOFF & ", "
            sqlString &= " " & PI_BdStruct.KAIK_ZEI & ", "
            sqlString &= " " & PI_BdStruct.MIHA_KIN & ", "
            sqlString &= " " & PI_BdStruct.MIHA_ZEIOFF & ", "
            sqlString &= " " & PI_BdStruct.MIHA_ZEI & ", "
            sqlString &= " '" & EscSql(PI_BdStruct.KAZEI_CD) & "', "
            sqlString &= " " & PI_BdStruct.ZEIRIT & ", "
            sqlString &= " '" & EscSql(PI_BdStruct.TEG_NO) & "', "
            sqlString &= " '" & EscSql(PI_BdStruct.FUR_YMD) & "', "
            sqlString &= " '" & EscSql(PI_BdStruct.TEG_YMD) & "', "
            sqlString &= " '" & EscSql(PI_BdStruct.KOZA_CD) & "', "
            sqlString &= " N'" & EscSql(PI_BdStruct.BIKOU) & "', "
            sqlString &= " '" & EscSql(PI_BdStruct.TOKSK_CD) & "', "
            sqlString &= " " & PI_BdStruct.CHECK_MK & ", "
            sqlString &= " 'C22', "
            sqlString &= " N'" & EscSql(FK01.gstrTanmatuName) & "', "
            sqlString &= " '" & EscSql(PI_MntYmd) & "', "
            sqlString &= " '" & EscSql(PI_MntYmd) & "', "
            sqlString &= " '" & EscSql(PI_MntYmd) & "', "
            sqlString &= " '" & EscSql(PI_BdStruct.INPMAN) & "', "
            ' New lines start at version 0, like headers.
            sqlString &= " 0 "
            sqlString &= ") "

            Dim RecCnt As Integer = 0
            sRet = m_Com01.RunSql(sqlString, RecCnt)
            If sRet = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" _
                            & vbCrLf & "(支払データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                Exit Function

            ElseIf sRet = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" _
                            & vbCrLf & "(支払データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                Exit Function

            ElseIf sRet <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "支払データボディの追加に失敗しました。" _
                            & vbCrLf & "(支払データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                Exit Function
            End If

            Insert_D82_SHA_BD = 0

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                                    & sf.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) _
                                    & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 支払データボディを更新する
    ''' </summary>
    ''' <param name="PI_KaisyaCd">[IN]会社コード </param>
    ''' <param name="PI_DataNo">[IN]支払データNo</param>
    ''' <param name="PI_BdStruct">[IN]更新する支払データ</param>
    ''' <param name="PI_MntYmd">[IN]更新年月日</param>
    ''' <param name="PO_ErrMsg">[OUT]エラー時:エラーメッセージ</param>
    ''' <returns>0:正常終了 0以外:異常終了</returns>
    ''' <remarks></remarks>
    Public Function Update_D82_SHA_BD(ByVal PI_KaisyaCd As String, _
                                       ByVal PI_DataNo As Integer, _
                                       ByRef PI_BdStruct As gtypShaBd, _
                                       ByVal PI_MntYmd As String, _
                                       ByRef PO_ErrMsg As String) As Integer

        ' -255 for every failure, including zero rows matched.
        Update_D82_SHA_BD = -255 '関数戻り値（０で正常終了）

        Try
            PO_ErrMsg = ""

            '-- 支払ボディ部-------------------------------------
            Dim sRet As Com01Def.Com01Err

            '更新
            Dim sqlString As String = ""

            '-- データ更新-----------------------------------------------------


            '-- ボディーの更新
            sqlString = ""
            ' Every editable line column is rewritten from the structure; MEI_SEQ, DATA_NO,
            ' KAISYA_CD and TRK_YMD stay as stored.
            sqlString &= "UPDATE D82_SHA_BD SET "
            sqlString &= " LINE_NO = " & PI_BdStruct.LINE_NO & ", "
            sqlString &= " DENKU_CD = '" & EscSql(PI_BdStruct.DENKU_CD) & "', "
            sqlString &= " KIN = " & PI_BdStruct.KIN & ", "
            sqlString &= " ZEIOFF = " & PI_BdStruct.ZEIOFF & ", "
            sqlString &= " ZEI = " & PI_BdStruct.ZEI & ", "
            sqlString &= " KAIK_KIN = " & PI_BdStruct.KAIK_KIN & ", "
            sqlString &= " KAIK_ZEIOFF = " & PI_BdStruct.KAIK_ZEIOFF & ", "
            sqlString &= " KAIK_ZEI = " & PI_BdStruct.KAIK_ZEI & ", "
            sqlString &= " MIHA_KIN = " & PI_BdStruct.MIHA_KIN & ", "
            sqlString &= " MIHA_ZEIOFF = " & PI_BdStruct.MIHA_ZEIOFF & ", "
            sqlString &= " MIHA_ZEI = " & PI_BdStruct.MIHA_ZEI & ", "
            sqlString &= " KAZEI_CD = '" & EscSql(PI_BdStruct.KAZEI_CD) & "', "
            sqlString &= " ZEIRIT = " & PI_BdStruct.ZEIRIT & ", "
            sqlString &= " TEG_NO = '" & EscSql(PI_BdStruct.TEG_NO) & "', "
            sqlString &= " FUR_YMD = '" & EscSql(PI_BdStruct.FUR_YMD) & "', "
            sqlString &= " TEG_YMD = '" & EscSql(PI_BdStruct.TEG_YMD) & "', "
            sqlString &= " KOZA_CD = '" & EscSql(PI_BdStruct.KOZA_CD) & "', "
            sqlString &= " BIKOU = N'" & EscSql(PI_BdStruct.BIKOU) & "', "
            sqlString &= " TOKSK_CD = '" & EscSql(PI_BdStruct.TOKSK_CD) & "', "
            sqlString &= " CHECK_MK = " & PI_BdStruct.CHECK_MK & ", "
            sqlString &= " MNT_PG_ID = 'C22', "
            sqlString &= " MNT_PC_NM = N'" & EscSql(FK01.gstrTanmatuName) & "', "
            sqlString &= " MNT_YMD = '" & EscSql(PI_MntYmd) & "', "
            sqlString &= " CHG_YMD = '" & EscSql(PI_MntYmd) & "', "
            sqlString &= " INPMAN = '" & EscSql(PI_BdStruct.INPMAN) & "', "
            ' The line version is raised by the database, but no earlier step compares it, so a
            ' concurrent line change is only detected through the header's counter.
            sqlString &= " CNTER = (CNTER + 1) "
            sqlString &= "WHERE "
            sqlString &= " DATA_NO = " & PI_DataNo & " AND "
            ' MEI_SEQ is part of the match, so a line whose sequence number was changed in memory
            ' will not be found.
            sqlString &= " MEI_SEQ = " & PI_BdStruct.MEI_SEQ & " AND "
            sqlString &= " KAISYA_CD = '" & EscSql(PI_KaisyaCd) & "' "
            Dim RecCnt As Integer = 0
            sRet = m_Com01.RunSql(sqlString, RecCnt)
            ' Zero rows updated is reported as "no data" with -255, the same as for the header.
            If sRet = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" _
                            & vbCrLf & "(支払データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                Exit Function

            ElseIf sRet = Com01Def.Com01Err.Ok Then
                '該当データがなければ.Ok
                '更新したレコード数をチェック
                If RecCnt = 0 Then
                    'データなし
                    PO_ErrMsg = "更新データがありませんでした。" _
                    & vbCrLf & "(支払データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Function
                End If
            Else
                PO_ErrMsg = "支払データボディの更新に失敗しました。" _
                    & vbCrLf & "(支払データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                Exit Function
            End If


            Update_D82_SHA_BD = 0

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                                    & sf.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) _
                                    & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 支払データボディを削除する
    ''' </summary>
    ''' <param name="PI_KaisyaCd">[IN]会社コード</param>
    ''' <param name="PI_DataNo">[IN]支払データNo</param>
    ''' <param name="PO_ErrMsg">[OUT]エラー時:エラーメッセージ</param>
    ''' <param name="PI_MeiSeq">[IN]省略時:SEQに関係なく削除</param>
    ''' <returns>0:正常終了 0以外:異常終了</returns>
    ''' <remarks></remarks>
    Public Function Delete_D82_SHA_BD(ByVal PI_KaisyaCd As String, _
                                       ByVal PI_DataNo As Integer, _
                                       ByRef PO_ErrMsg As String, _
                                       Optional ByVal PI_MeiSeq As Integer = -1) As Integer

        ' 0 even when no row matched; only adapter errors fail.
        Delete_D82_SHA_BD = -255 '関数戻り値（０で正常終了）

        Try
            PO_ErrMsg = ""

            '-- 支払ボディ部-------------------------------------
            Dim sRet As Com01Def.Com01Err

            '削除
            Dim sqlString As String = ""


            '-- ボディーから削除
            sqlString = ""
            sqlString &= "DELETE FROM D82_SHA_BD "
            sqlString &= "WHERE "
            sqlString &= " DATA_NO = " & PI_DataNo & " AND "
            ' -1, the default, leaves out the MEI_SEQ condition and deletes every line of the
            ' slip, so a line stored with MEI_SEQ -1 cannot be deleted on its own.
            If PI_MeiSeq <> -1 Then
                sqlString &= " MEI_SEQ = " & PI_MeiSeq & " AND "
            End If
            sqlString &= " KAISYA_CD = '" & EscSql(PI_KaisyaCd) & "' "
            Dim RecCnt As Integer = 0
            sRet = m_Com01.RunSql(sqlString, RecCnt)
            If sRet = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                ' The message names the one line, or "all" when the whole slip was targeted.
                If PI_MeiSeq <> -1 Then
                    PO_ErrMsg = PO_ErrMsg _
                        & vbCrLf & "(支払データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_MeiSeq & "])"
                Else
                    PO_ErrMsg = PO_ErrMsg _
                        & vbCrLf & "(支払データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て])"
                End If

                Exit Function

            ElseIf sRet <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "支払データボディの更新に失敗しました。"
                If PI_MeiSeq <> -1 Then
                    PO_ErrMsg = PO_ErrMsg _
                        & vbCrLf & "(支払データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_MeiSeq & "])"
                Else
                    PO_ErrMsg = PO_ErrMsg _
                        & vbCrLf & "(支払データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て])"
                End If

                Exit Function
            End If

            Delete_D82_SHA_BD = 0

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                                    & sf.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) _
                                    & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 支払履歴データヘッダへデータ追加する
    ''' </summary>
    ''' <param name="PI_KaisyaCd">[IN]会社コード</param>
    ''' <param name="PI_DataNo">[IN]データNo</param>
    ''' <param name="PI_LogKbn">[IN]ログ区分</param>
    ''' <param name="PI_MntYmd">[IN]更新年月日時</param>
    ''' <param name="PO_ErrMsg">[OUT]エラー時:エラーメッセージ</param>
    ''' <returns>0:正常終了 0以外:異常終了</returns>
    ''' <remarks></remarks>
    Public Function Insert_DR81_SHA_HD_LOG(ByVal PI_KaisyaCd As String, _
                                            ByVal PI_DataNo As Integer, _
                                            ByVal PI_LogKbn As FKDef.genmLogKbn, _
                                            ByVal PI_MntYmd As String, _
                                            ByRef PO_ErrMsg As String) As Integer

        ' -255 for every failure; the built statement is an INSERT ... SELECT, so the header must
        ' still be in D81_SHA_HD when this runs.
        Insert_DR81_SHA_HD_LOG = -255 '関数戻り値（０で正常終了）
        Dim sRet As Com01Def.Com01Err

        '追加
        Dim sqlString As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""

            '-- ヘッダの履歴を追加
            sqlString.Length = 0
            ' Copies the current header row rather than the structure, so callers write the data
            ' first and log afterwards, except for deletes, where logging has to come before the
            ' delete.
            sqlString.AppendLine("INSERT INTO DR81_SHA_HD_LOG (")
            sqlString.AppendLine(" KAISYA_CD, ")
            sqlString.AppendLine(" DATA_NO, ")
            sqlString.AppendLine(" SETL_YMD, ")
            sqlString.AppendLine(" MON_SIMYMD, ")
            sqlString.AppendLine(" DEN_YMD, ")
            sqlString.AppendLine(" DEN_NO, ")
            sqlString.AppendLine(" SIHSK_CD, ")
            sqlString.AppendLine(" SIRSK_CD, ")
            sqlString.AppendLine(" TAN_CD, ")
            sqlString.AppendLine(" BUKA_CD, ")
            sqlString.AppendLine(" JIGYOU_CD, ")
            sqlString.AppendLine(" SIME_YMD, ")
            sqlString.AppendLine(" SHADEN_SYU_FL, ")
            sqlString.AppendLine(" TEKI_CD, ")
            sqlString.AppendLine(" TEKI_NM, ")
            sqlString.AppendLine(" FILE_PATH, ")
            sqlString.AppendLine(" TENSO_FL, ")
            sqlString.AppendLine(" FB_FL, ")
            sqlString.AppendLine(" LOG_FL, ")
            sqlString.AppendLine(" TOTAL_KIN, ")
            sqlString.AppendLine(" LINE_CNT, ")
            sqlString.AppendLine(" MNT_PG_ID, ")
            sqlString.AppendLine(" MNT_PC_NM, ")
            sqlString.AppendLine(" TRK_YMD, ")
            sqlString.AppendLine(" MNT_YMD, ")
            sqlString.AppendLine(" CHG_YMD, ")
            sqlString.AppendLine(" INPMAN, ")
            sqlString.AppendLine(" CNTER ")
            sqlString.AppendLine(") ")
            sqlString.AppendLine("SELECT ")
            sqlString.AppendLine(" SH.KAISYA_CD, ")
            sqlString.AppendLine(" SH.DATA_NO, ")
            sqlString.AppendLine(" SH.SETL_YMD, ")
            sqlString.AppendLine(" SH.MON_SIMYMD, ")
            sqlString.AppendLine(" SH.DEN_YMD, ")
            sqlString.AppendLine(" SH.DEN_NO, ")
            sqlString.AppendLine(" SH.SIHSK_CD, ")
            sqlString.AppendLine(" SH.SIRSK_CD, ")
            sqlString.AppendLine(" SH.TAN_CD, ")
            sqlString.AppendLine(" SH.BUKA_CD, ")
            sqlString.AppendLine(" SH.JIGYOU_CD, ")
            sqlString.AppendLine(" SH.SIME_YMD, ")
            sqlString.AppendLine(" SH.SHADEN_SYU_FL, ")
            sqlString.AppendLine(" SH.TEKI_CD, ")
            sqlString.AppendLine(" SH.TEKI_NM, ")
            sqlString.AppendLine(" SH.FILE_PATH, ")

            ' Only delete logs can alter the transfer flag, and only when the company's red/black
            ' transfer setting is Ari.
            If PI_LogKbn = FKDef.genmLogKbn.Delete Then

                If FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then

                    ' In that case a header already transferred (Zumi) is logged as Kaiten and any
                    ' other value is copied unchanged; the enum values go into the SQL as their
                    ' numbers through Visual Basic's enum-to-string conversion.
                    sqlString.AppendLine(" (CASE SH.TENSO_FL ")
                    sqlString.AppendLine("   WHEN " & FKDef.genmTensoFl.Zumi & " THEN " & FKDef.genmTensoFl.Kaiten & " ")
                    sqlString.AppendLine("   ELSE SH.TENSO_FL ")
                    sqlString.AppendLine("  END) AS TENSO_FL, ")
                Else
                    sqlString.AppendLine(" SH.TENSO_FL, ")
                End If

            Else
                sqlString.AppendLine(" SH.TENSO_FL, ")
            End If

            sqlString.AppendLine(" SH.FB_FL, ")
            ' The log type is written as a quoted number; the database converts it to the column's
            ' type.
            sqlString.AppendLine(" '" & CInt(PI_LogKbn) & "', ")
            sqlString.AppendLine(" SH.TOTAL_KIN, ")
            sqlString.AppendLine(" SH.LINE_CNT, ")
            sqlString.AppendLine(" 'C22', ")
            sqlString.AppendLine(" N'" & EscSql(FK01.gstrTanmatuName) & "', ")
            sqlString.AppendLine(" SH.TRK_YMD, ")
            ' MNT_YMD and CHG_YMD record the time of this operation, while TRK_YMD keeps the
            ' header's original registration date.
            sqlString.AppendLine(" '" & EscSql(PI_MntYmd) & "', ")
            sqlString.AppendLine(" '" & EscSql(PI_MntYmd) & "', ")

            ' A delete log records the current operator from FK01.gstrInpMan; other log types keep
            ' the user stored on the header.
            If PI_LogKbn = FKDef.genmLogKbn.Delete Then
                sqlString.AppendLine(" '" & EscSql(FK01.gstrInpMan) & "', ")
            Else
                sqlString.AppendLine(" SH.INPMAN, ")
            End If

            ' The header's version at logging time is copied, so an update log shows the already
            ' incremented counter.
            sqlString.AppendLine(" SH.CNTER ")
            sqlString.AppendLine("FROM ")
            sqlString.AppendLine(" D81_SHA_HD AS SH ")
            sqlString.AppendLine("WHERE ")
            ' If no header matches, zero rows are copied and the call still succeeds, because the
            ' row count is not checked.
            sqlString.AppendLine(" SH.DATA_NO = " & PI_DataNo & " AND ")
            sqlString.AppendLine(" SH.KAISYA_CD = '" & EscSql(PI_KaisyaCd) & "' ")

            Dim RecCnt As Integer = 0
            sRet = m_Com01.RunSql(sqlString.ToString, RecCnt)
            ' A duplicate key here usually means a second log for the same slip and time; it gives
            ' its own message but the code stays -255.
            If sRet = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" _
                    & vbCrLf & "(支払履歴データヘッダ　データNo[" & PI_DataNo & "]　更新日時[" & PI_MntYmd & "])"
                Exit Function
            ElseIf sRet = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" _
                           & vbCrLf & "(支払履歴データヘッダ　データNo[" & PI_DataNo & "]　更新日時[" & PI_MntYmd & "])"
                Exit Function
            ElseIf sRet <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "支払履歴データヘッダの追加に失敗しました。" _
                            & vbCrLf & "(支払履歴データヘッダ　データNo[" & PI_DataNo & "]　更新日時[" & PI_MntYmd & "])"
                Exit Function
            End If

            Insert_DR81_SHA_HD_LOG = 0

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                                   & sf.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) _
                                   & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 支払データを全て支払履歴データボディに追加する
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_DataNo">データNo</param>
    ''' <param name="PI_LogKbn">ログ区分</param>
    ''' <param name="PI_MntYmd">更新年月日時</param>
    ''' <param name="PO_ErrMsg">[OUT]エラー時:エラーメッセージ</param>
    ''' <returns>0:正常終了 0以外:異常終了</returns>
    ''' <remarks></remarks>
    Public Function Insert_DR82_SHA_BD_LOG_All(ByVal PI_KaisyaCd As String, _
                                               ByVal PI_DataNo As Integer, _
                                               ByVal PI_LogKbn As FKDef.genmLogKbn, _
                                               ByVal PI_MntYmd As String, _
                                               ByRef PO_ErrMsg As String) As Integer

        ' -255 for every failure; like the header log, it copies whatever lines are stored for the
        ' slip at the moment it runs.
        Insert_DR82_SHA_BD_LOG_All = -255
        Try
            PO_ErrMsg = ""
            Dim sRet As Com01Def.Com01Err

            '追加
            Dim sqlString As String = ""

            '-- ボディの履歴を追加
            sqlString = ""
            ' One log row per stored line of the slip, all in one INSERT ... SELECT, so an Add,
            ' Upd or Del in memory does not matter, only the table contents.
            sqlString &= "INSERT INTO DR82_SHA_BD_LOG ("
            sqlString &= " KAISYA_CD, "
            sqlString &= " DATA_NO, "
            sqlString &= " MEI_SEQ, "
            sqlString &= " LINE_NO, "
            sqlString &= " DENKU_CD, "
            sqlString &= " KIN, "
            sqlString &= " ZEIOFF, "
            sqlString &= " ZEI, "
            sqlString &= " KAIK_KIN, "
            sqlString &= " KAIK_ZEIOFF, "
            sqlString &= " KAIK_ZEI, "
            sqlString &= " MIHA_KIN, "
            sqlString &= " MIHA_ZEIOFF, "
            sqlString &= " MIHA_ZEI, "
            sqlString &= " KAZEI_CD, "
            sqlString &= " ZEIRIT, "
            sqlString &= " TEG_NO, "
            sqlString &= " FUR_YMD, "
            sqlString &= " TEG_YMD, "
            sqlString &= " KOZA_CD, "
            sqlString &= " BIKOU, "
            sqlString &= " TOKSK_CD, "
            sqlString &= " CHECK_MK, "
            sqlString &= " MNT_PG_ID, "
            sqlString &= " MNT_PC_NM, "
            sqlString &= " TRK_YMD, "
            sqlString &= " MNT_YMD, "
            sqlString &= " CHG_YMD, "
            sqlString &= " INPMAN, "
            sqlString &= " CNTER "
            sqlString &= ") "
            sqlString &= "SELECT "
            sqlString &= " SB.KAISYA_CD, "
            sqlString &= " SB.DATA_NO, "
            sqlString &= " SB.MEI_SEQ, "
            sqlString &= " SB.LINE_NO, "
            sqlString &= " SB.DENKU_CD, "
            sqlString &= " SB.KIN, "
            sqlString &= " SB.ZEIOFF, "
            sqlString &= " SB.ZEI, "
            sqlString &= " SB.KAIK_KIN, "
            sqlString &= " SB.KAIK_ZEIOFF, "
            sqlString &= " SB.KAIK_ZEI, "
            sqlString &= " SB.MIHA_KIN, "
            sqlString &= " SB.MIHA_ZEIOFF, "
            sqlString &= " SB.MIHA_ZEI, "
            sqlString &= " SB.KAZEI_CD, "
            sqlString &= " SB.ZEIRIT, "
            sqlString &= " SB.TEG_NO, "
            sqlString &= " SB.FUR_YMD, "
            sqlString &= " SB.TEG_YMD, "
            sqlString &= " SB.KOZA_CD, "
            sqlString &= " SB.BIKOU, "
            sqlString &= " SB.TOKSK_CD, "
            sqlString &= " SB.CHECK_MK, "
            ' Unlike the header log, the line log keeps the line's own program id and terminal
            ' name instead of writing this program's values.
            sqlString &= " SB.MNT_PG_ID, "
            sqlString &= " SB.MNT_PC_NM, "
            sqlString &= " SB.TRK_YMD, "
            ' MNT_YMD and CHG_YMD take this operation's time; TRK_YMD keeps each line's original
            ' value.
            sqlString &= " '" & EscSql(PI_MntYmd) & "', "
            sqlString &= " '" & EscSql(PI_MntYmd) & "', "

            ' A delete log records the current operator; other log types keep each line's own
            ' INPMAN.
            If PI_LogKbn = FKDef.genmLogKbn.Delete Then
                sqlString &= " '" & EscSql(FK01.gstrInpMan) & "', "
            Else
                sqlString &= " SB.INPMAN, "
            End If

            sqlString &= " SB.CNTER "
            sqlString &= "FROM "
            sqlString &= " D82_SHA_BD AS SB "
            sqlString &= "WHERE "
            sqlString &= " SB.DATA_NO = " & PI_DataNo & " AND "
            sqlString &= " SB.KAISYA_CD = '" & EscSql(PI_KaisyaCd) & "' "

            Dim RecCnt As Integer = 0
            sRet = m_Com01.RunSql(sqlString, RecCnt)
            If sRet = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" _
                            & vbCrLf & "(支払履歴データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                Exit Function

            ElseIf sRet = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" _
                            & vbCrLf & "(支払履歴データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                Exit Function

            ElseIf sRet <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "支払履歴データボディの追加に失敗しました。" _
                            & vbCrLf & "(支払履歴データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                Exit Function
            End If

            Insert_DR82_SHA_BD_LOG_All = 0

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                                   & sf.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) _
                                   & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 仕入先仕入支払累計を追加する
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_DataNo">データNo</param>
    ''' <param name="PI_MntYmd">更新日時</param>
    ''' <param name="PO_ErrMsg">[OUT]エラー時:エラーメッセージ</param>
    ''' <returns>0:正常終了 0以外:異常終了</returns>
    ''' <remarks></remarks>
    Private Function Insert_R21_SIRSHA(ByVal PI_KaisyaCd As String, _
                                     ByVal PI_DataNo As Integer, _
                                     ByVal PI_MntYmd As String, _
                                     ByRef PO_ErrMsg As String) As Integer

        ' Private and called only after the slip's lines are stored; returns 0 even if the SELECT
        ' produces no rows.
        Insert_R21_SIRSHA = -255
        Try
            PO_ErrMsg = ""

            '-- R21_SIRSHA
            Dim sRet As Com01Def.Com01Err
            Dim sqlString As String = ""

            '追加
            sqlString = ""
            ' Writes one total row per distinct line code of the slip, with the header's supplier,
            ' dates and office copied onto each row.
            sqlString &= "INSERT INTO R21_SIRSHA ("
            sqlString &= " KAISYA_CD, "
            sqlString &= " SIHSK_CD, "
            sqlString &= " SIRSK_CD, "
            sqlString &= " SETL_YMD, "
            sqlString &= " MON_SIMYMD, "
            sqlString &= " DEN_YMD, "
            sqlString &= " JIGYOU_CD, "
            sqlString &= " DEN_BNR_CD, "
            sqlString &= " DATA_NO, "
            sqlString &= " DENKU_CD, "
            sqlString &= " ZEIOFF, "
            sqlString &= " ZEI, "
            sqlString &= " IKKATUZEI, "
            sqlString &= " KAIK_ZEIOFF, "
            sqlString &= " KAIK_ZEI, "
            sqlString &= " KAIK_IKKATUZEI, "
            sqlString &= " MIHA_ZEIOFF, "
            sqlString &= " MIHA_ZEI, "
            sqlString &= " MIHA_IKKATUZEI, "
            sqlString &= " KEIJO_FL, "
            sqlString &= " MNT_PG_ID, "
            sqlString &= " MNT_PC_NM, "
            sqlString &= " TRK_YMD, "
            sqlString &= " MNT_YMD, "
            sqlString &= " INPMAN "
            sqlString &= ") "
            sqlString &= "SELECT "
            sqlString &= " SH.KAISYA_CD, "
            sqlString &= " SH.SIHSK_CD, "
            sqlString &= " SH.SIRSK_CD, "
            sqlString &= " SH.SETL_YMD, "
            sqlString &= " SH.MON_SIMYMD, "
            sqlString &= " SH.DEN_YMD, "
            sqlString &= " SH.JIGYOU_CD, "
            ' The first character of the line code is stored as DEN_BNR_CD; the delete methods
            ' later match DEN_BNR_CD = '3', so only rows from codes beginning with 3 are removed
            ' by them.
            sqlString &= " LEFT(SB.DENKU_CD, 1) AS DEN_BNR_CD, "
            sqlString &= " SH.DATA_NO, "
            sqlString &= " SB.DENKU_CD, "
            ' Amounts are summed per code and multiplied by that code's KAIK_FUGO. Example: two
            ' lines with code 301 and ZEIOFF 1000 and 500, whose code has KAIK_FUGO -1, give one
            ' row with ZEIOFF -1500.
            sqlString &= " (SUM(SB.ZEIOFF) * DK.KAIK_FUGO) AS ZEIOFF, "
            sqlString &= " (SUM(SB.ZEI) * DK.KAIK_FUGO) AS ZEI, "
            ' The lump-sum tax columns are always written as 0 by this path.
            sqlString &= " 0 AS IKKATUZEI, "
            sqlString &= " (SUM(SB.KAIK_ZEIOFF) * DK.KAIK_FUGO) AS KAIK_ZEIOFF, "
            sqlString &= " (SUM(SB.KAIK_ZEI) * DK.KAIK_FUGO) AS KAIK_ZEI, "
            sqlString &= " 0 AS KAIK_IKKATUZEI, "
            sqlString &= " (SUM(SB.MIHA_ZEIOFF) * DK.KAIK_FUGO) AS MIHA_ZEIOFF, "
            sqlString &= " (SUM(SB.MIHA_ZEI) * DK.KAIK_FUGO) AS MIHA_ZEI, "
            sqlString &= " 0 AS MIHA_IKKATUZEI, "
            ' Every row is written as already booked, with KEIJO_FL Zumi.
            sqlString &= " " & FKDef.genmKeijoFl.Zumi & " AS KEIJO_FL, "
            sqlString &= " 'C22', "
            sqlString &= " N'" & EscSql(FK01.gstrTanmatuName) & "', "
            sqlString &= " '" & EscSql(PI_MntYmd) & "' AS TRK_YMD, "
            sqlString &= " '" & EscSql(PI_MntYmd) & "' AS MNT_YMD, "
            ' The operator recorded is the current user from FK01.gstrInpMan, not the INPMAN
            ' stored on the slip.
            sqlString &= " '" & EscSql(FK01.gstrInpMan) & "' AS INPMAN "
            sqlString &= "FROM "
            sqlString &= " D81_SHA_HD AS SH "
            ' Totals come from the stored lines, so lines marked Del or DelChk in memory still
            ' count if they remain in the table.
            sqlString &= " INNER JOIN D82_SHA_BD AS SB ON "
            sqlString &= "  (SH.KAISYA_CD = SB.KAISYA_CD AND "
            sqlString &= "   SH.DATA_NO = SB.DATA_NO) "
            ' An INNER JOIN: a line whose code has no C06_DENKU row is left out of the totals
            ' entirely.
            sqlString &= " INNER JOIN C06_DENKU AS DK ON "
            sqlString &= "  (SB.KAISYA_CD = DK.KAISYA_CD AND "
            sqlString &= "   SB.DENKU_CD = DK.DENKU_CD) "
            sqlString &= "WHERE "
            ' Codes with KAIK_FUGO 0 produce no total row at all, rather than a row of zeros.
            sqlString &= " DK.KAIK_FUGO <> 0 AND "
            sqlString &= " SH.DATA_NO = " & PI_DataNo & " AND "
            sqlString &= " SH.KAISYA_CD = '" & EscSql(PI_KaisyaCd) & "' "
            ' KAIK_FUGO is in the grouping because it is used outside the SUM; since one code has
            ' one C06 row per company, this still yields one row per code.
            sqlString &= "GROUP BY "
            sqlString &= " SH.KAISYA_CD, "
            sqlString &= " SH.SIHSK_CD, "
            sqlString &= " SH.SIRSK_CD, "
            sqlString &= " SH.SETL_YMD, "
            sqlString &= " SH.MON_SIMYMD, "
            sqlString &= " SH.DEN_YMD, "
            sqlString &= " SH.JIGYOU_CD, "
            sqlString &= " SH.DATA_NO, "
            sqlString &= " SB.DENKU_CD, "
            sqlString &= " DK.KAIK_FUGO "

            Dim RecCnt As Integer = 0
            ' A duplicate key here gives its own message; as with every failure, the code stays
            ' -255.
            sRet = m_Com01.RunSql(sqlString, RecCnt)
            If sRet = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" _
                            & vbCrLf & "(仕入先仕入支払累計　支払データNo[" & PI_DataNo & "])"
                Exit Function

            ElseIf sRet = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" _
                            & vbCrLf & "(仕入先仕入支払累計　支払データNo[" & PI_DataNo & "])"
                Exit Function

            ElseIf sRet <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "仕入先仕入支払累計の追加に失敗しました。" _
                            & vbCrLf & "(仕入先仕入支払累計　支払データNo[" & PI_DataNo & "])"
                Exit Function
            End If

            Insert_R21_SIRSHA = 0

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                                   & sf.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) _
                                   & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 仕入先仕入支払累計を削除する
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_DataNo">データNo</param>
    ''' <param name="PO_ErrMsg">[OUT]エラー時:エラーメッセージ</param>
    ''' <returns>0:正常終了 0以外:異常終了</returns>
    ''' <remarks></remarks>
    Private Function Delete_R21_SIRSHA(ByVal PI_KaisyaCd As String, _
                                       ByVal PI_DataNo As Integer, _
                                       ByRef PO_ErrMsg As String) As Integer

        ' Private; returns 0 even when no row matched, so a slip without totals can be updated or
        ' deleted.
        Delete_R21_SIRSHA = -255

        Try
            PO_ErrMsg = ""

            '-- R21_SIRSHA
            Dim sRet As Com01Def.Com01Err
            Dim sqlString As String = ""

            '削除
            sqlString = ""
            sqlString &= "DELETE FROM R21_SIRSHA "
            sqlString &= "WHERE "
            ' Only rows whose DEN_BNR_CD is '3' are removed, so rows stored under another first
            ' character for the same DATA_NO are left in place.
            sqlString &= " DEN_BNR_CD = '3' AND "
            sqlString &= " DATA_NO = " & PI_DataNo & " AND "
            sqlString &= " KAISYA_CD = '" & EscSql(PI_KaisyaCd) & "' "
            Dim RecCnt As Integer = 0
            sRet = m_Com01.RunSql(sqlString, RecCnt)
            If sRet = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg _
                           & vbCrLf & "(仕入先仕入支払累計　支払データNo[" & PI_DataNo & "])"
                Exit Function

            ElseIf sRet <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "仕入先仕入支払累計の更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg _
                          & vbCrLf & "(仕入先仕入支払累計　支払データNo[" & PI_DataNo & "])"
                Exit Function
            End If

            Delete_R21_SIRSHA = 0

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                                   & sf.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) _
                                   & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 仕入先支払累計を追加する
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_DataNo">データNo</param>
    ''' <param name="PI_MntYmd">更新日時</param>
    ''' <param name="PO_ErrMsg">[OUT]エラー時:エラーメッセージ</param>
    ''' <returns>0:正常終了 0以外:異常終了</returns>
    ''' <remarks></remarks>
    Private Function Insert_R22_SIHA(ByVal PI_KaisyaCd As String, _
                                     ByVal PI_DataNo As Integer, _
                                     ByVal PI_MntYmd As String, _
                                     ByRef PO_ErrMsg As String) As Integer

        ' Private; same rules as Insert_R21_SIRSHA but for the payment totals table and with only
        ' the ZEIOFF and ZEI amounts.
        Insert_R22_SIHA = -255
        Try
            PO_ErrMsg = ""

            '-- R22_SIHA
            Dim sRet As Com01Def.Com01Err
            Dim sqlString As String = ""

            '追加
            sqlString = ""
            ' One row per distinct line code, keyed on the header's closing date instead of the
            ' settlement and monthly closing dates.
            sqlString &= "INSERT INTO R22_SIHA ("
            sqlString &= " KAISYA_CD, "
            sqlString &= " SIHSK_CD, "
            sqlString &= " SIRSK_CD, "
            sqlString &= " SIH_SIMYMD, "
            sqlString &= " JIGYOU_CD, "
            sqlString &= " DEN_BNR_CD, "
            sqlString &= " DATA_NO, "
            sqlString &= " DENKU_CD, "
            sqlString &= " ZEIOFF, "
            sqlString &= " ZEI, "
            sqlString &= " IKKATUZEI, "
            sqlString &= " KEIJO_FL, "
            sqlString &= " MNT_PG_ID, "
            sqlString &= " MNT_PC_NM, "
            sqlString &= " TRK_YMD, "
            sqlString &= " MNT_YMD, "
            sqlString &= " INPMAN "
            sqlString &= ") "
            sqlString &= "SELECT "
            sqlString &= " SH.KAISYA_CD, "
            sqlString &= " SH.SIHSK_CD, "
            sqlString &= " SH.SIRSK_CD, "
            ' The header's SIME_YMD is stored as the payment closing date SIH_SIMYMD.
            sqlString &= " SH.SIME_YMD AS SIH_SIMYMD, "
            sqlString &= " SH.JIGYOU_CD, "
            sqlString &= " LEFT(SB.DENKU_CD, 1) AS DEN_BNR_CD, "
            sqlString &= " SH.DATA_NO, "
            sqlString &= " SB.DENKU_CD, "
            ' Sums per code times KAIK_FUGO; the KAIK_ and MIHA_ amounts used for R21_SIRSHA are
            ' not carried into this table.
            sqlString &= " (SUM(SB.ZEIOFF) * DK.KAIK_FUGO) AS ZEIOFF, "
            sqlString &= " (SUM(SB.ZEI) * DK.KAIK_FUGO) AS ZEI, "
            sqlString &= " 0 AS IKKATUZEI, "
            sqlString &= " " & FKDef.genmKeijoFl.Zumi & " AS KEIJO_FL, "
            sqlString &= " 'C22', "
            sqlString &= " N'" & EscSql(FK01.gstrTanmatuName) & "', "
            sqlString &= " '" & EscSql(PI_MntYmd) & "' AS TRK_YMD, "
            sqlString &= " '" & EscSql(PI_MntYmd) & "' AS MNT_YMD, "
            sqlString &= " '" & EscSql(FK01.gstrInpMan) & "' AS INPMAN "
            sqlString &= "FROM "
            sqlString &= " D81_SHA_HD AS SH "
            sqlString &= " INNER JOIN D82_SHA_BD AS SB ON "
            sqlString &= "  (SH.KAISYA_CD = SB.KAISYA_CD AND "
            sqlString &= "   SH.DATA_NO = SB.DATA_NO) "
            sqlString &= " INNER JOIN C06_DENKU AS DK ON "
            sqlString &= "  (SB.KAISYA_CD = DK.KAISYA_CD AND "
            sqlString &= "   SB.DENKU_CD = DK.DENKU_CD) "
            sqlString &= "WHERE "
            ' Codes with KAIK_FUGO 0, and lines whose code has no C06_DENKU row, add nothing to
            ' this table.
            sqlString &= " DK.KAIK_FUGO <> 0 AND "
            sqlString &= " SH.DATA_NO = " & PI_DataNo & " AND "
            sqlString &= " SH.KAISYA_CD = '" & EscSql(PI_KaisyaCd) & "' "
            sqlString &= "GROUP BY "
            sqlString &= " SH.KAISYA_CD, "
            sqlString &= " SH.SIHSK_CD, "
            sqlString &= " SH.SIRSK_CD, "
            sqlString &= " SH.SIME_YMD, "
            sqlString &= " SH.JIGYOU_CD, "
            sqlString &= " SH.DATA_NO, "
            sqlString &= " SB.DENKU_CD, "
            sqlString &= " DK.KAIK_FUGO "

            Dim RecCnt As Integer = 0
            sRet = m_Com01.RunSql(sqlString, RecCnt)
            If sRet = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" _
                            & vbCrLf & "(仕入先支払累計　支払データNo[" & PI_DataNo & "])"
                Exit Function

            ElseIf sRet = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" _
                            & vbCrLf & "(仕入先支払累計　支払データNo[" & PI_DataNo & "])"
                Exit Function

            ElseIf sRet <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "仕入先支払累計の追加に失敗しました。" _
                            & vbCrLf & "(仕入先支払累計　支払データNo[" & PI_DataNo & "])"
                Exit Function
            End If

            Insert_R22_SIHA = 0

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                                   & sf.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) _
                                   & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 仕入先支払累計を削除する
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_DataNo">データNo</param>
    ''' <param name="PO_ErrMsg">[OUT]エラー時:エラーメッセージ</param>
    ''' <returns>0:正常終了 0以外:異常終了</returns>
    ''' <remarks></remarks>
    Private Function Delete_R22_SIHA(ByVal PI_KaisyaCd As String, _
                                     ByVal PI_DataNo As Integer, _
                                     ByRef PO_ErrMsg As String) As Integer

        ' Private; returns 0 even when no rows matched.
        Delete_R22_SIHA = -255

        Try
            PO_ErrMsg = ""

            '-- R22_SIHA
            Dim sRet As Com01Def.Com01Err
            Dim sqlString As String = ""

            '削除
            sqlString = ""
            sqlString &= "DELETE FROM R22_SIHA "
            sqlString &= "WHERE "
            ' As in Delete_R21_SIRSHA, only rows with DEN_BNR_CD '3' are removed for this DATA_NO.
            sqlString &= " DEN_BNR_CD = '3' AND "
            sqlString &= " DATA_NO = " & PI_DataNo & " AND "
            sqlString &= " KAISYA_CD = '" & EscSql(PI_KaisyaCd) & "' "
            Dim RecCnt As Integer = 0
            sRet = m_Com01.RunSql(sqlString, RecCnt)
            If sRet = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg _
                           & vbCrLf & "(仕入先支払累計　支払データNo[" & PI_DataNo & "])"
                Exit Function

            ElseIf sRet <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "仕入先支払累計の更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg _
                          & vbCrLf & "(仕入先支払累計　支払データNo[" & PI_DataNo & "])"
                Exit Function
            End If

            Delete_R22_SIHA = 0

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                                   & sf.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) _
                                   & sf.GetMethod.Name
        End Try

    End Function

#Region "支払一覧用仕入先消込処理"

    ''' <summary>
    ''' 仕入消込データを１件追加する
    ''' </summary>
    ''' <param name="PI_SirKesiRec">仕入消込データの内容</param>
    ''' <param name="PI_MntYmd">更新年月日</param>
    ''' <param name="PO_ErrMsg">[OUT]エラー時:エラーメッセージ</param>
    ''' <returns>0:正常終了 0以外:異常終了</returns>
    ''' <remarks></remarks>
    Public Function Insert_D36_SIR_KESI(ByVal PI_SirKesiRec As gtypSirKesi, _
                                        ByVal PI_MntYmd As String, _
                                        ByRef PO_ErrMsg As String) As Integer

        ' Inserts exactly the values in the structure, with all three dates set to PI_MntYmd and
        ' the operator from FK01.gstrInpMan; -255 for every failure.
        Insert_D36_SIR_KESI = -255
        Try
            PO_ErrMsg = ""

            '-- D36_SIR_KESI
            Dim sRet As Com01Def.Com01Err
            Dim sqlString As String = ""

            '追加
            sqlString = ""
            ' No CNTER column is listed, so the new row gets whatever the table supplies for it.
            sqlString &= "INSERT INTO D36_SIR_KESI ("
            sqlString &= " KAISYA_CD, "
            sqlString &= " DATA_NO, "
            sqlString &= " MEI_SEQ, "
            sqlString &= " GYO_SYU_FL, "
            sqlString &= " SHA_DATA_NO, "
            sqlString &= " KESI_KIN, "
            sqlString &= " KAIK_KESI_KIN, "
            sqlString &= " MIHA_KESI_KIN, "
            sqlString &= " TRK_YMD, "
            sqlString &= " MNT_YMD, "
            sqlString &= " CHG_YMD, "
            sqlString &= " INPMAN "
            sqlString &= ") VALUES ("
            sqlString &= " '" & EscSql(PI_SirKesiRec.KAISYA_CD) & "', "
            sqlString &= " " & PI_SirKesiRec.DATA_NO & ", "
            sqlString &= " " & PI_SirKesiRec.MEI_SEQ & ", "
            sqlString &= " " & PI_SirKesiRec.GYO_SYU_FL & ", "
            sqlString &= " " & PI_SirKesiRec.SHA_DATA_NO & ", "
            sqlString &= " " & PI_SirKesiRec.KESI_KIN & ", "
            sqlString &= " " & PI_SirKesiRec.KAIK_KESI_KIN & ", "
            sqlString &= " " & PI_SirKesiRec.MIHA_KESI_KIN & ", "
            sqlString &= " '" & EscSql(PI_MntYmd) & "', "
            sqlString &= " '" & EscSql(PI_MntYmd) & "', "
            sqlString &= " '" & EscSql(PI_MntYmd) & "', "
            ' The operator always comes from FK01.gstrInpMan; the structure has no INPMAN field.
            sqlString &= " '" & EscSql(FK01.gstrInpMan) & "' "
            sqlString &= ")"

            Dim RecCnt As Integer = 0
            sRet = m_Com01.RunSql(sqlString, RecCnt)
            If sRet = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" _
                            & vbCrLf & "(仕入消込データ　仕入データNo[" & PI_SirKesiRec.DATA_NO & "]　仕入明細SEQ[" & PI_SirKesiRec.MEI_SEQ & "]　行種類ﾌﾗｸﾞ[" & PI_SirKesiRec.GYO_SYU_FL _
                            & "]　支払データNo[" & PI_SirKesiRec.SHA_DATA_NO & "])"
                Exit Function

            ElseIf sRet = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" _
                            & vbCrLf & "(仕入消込データ　仕入データNo[" & PI_SirKesiRec.DATA_NO & "]　仕入明細SEQ[" & PI_SirKesiRec.MEI_SEQ & "]　行種類ﾌﾗｸﾞ[" & PI_SirKesiRec.GYO_SYU_FL _
                            & "]　支払データNo[" & PI_SirKesiRec.SHA_DATA_NO & "])"
                Exit Function

            ElseIf sRet <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "仕入消込データの追加に失敗しました。" _
                            & vbCrLf & "(仕入消込データ　仕入データNo[" & PI_SirKesiRec.DATA_NO & "]　仕入明細SEQ[" & PI_SirKesiRec.MEI_SEQ & "]　行種類ﾌﾗｸﾞ[" & PI_SirKesiRec.GYO_SYU_FL _
                            & "]　支払データNo[" & PI_SirKesiRec.SHA_DATA_NO & "])"
                Exit Function
            End If

            Insert_D36_SIR_KESI = 0

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                                   & sf.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) _
                                   & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 仕入消込データを１件更新する
    ''' </summary>
    ''' <param name="PI_SirKesiRec">仕入消込データの内容</param>
    ''' <param name="PI_MntYmd">更新年月日</param>
    ''' <param name="PO_ErrMsg">[OUT]エラー時:エラーメッセージ</param>
    ''' <returns>0:正常終了 0以外:異常終了</returns>
    ''' <remarks></remarks>
    Public Function Update_D36_SIR_KESI(ByVal PI_SirKesiRec As gtypSirKesi, _
                                        ByVal PI_MntYmd As String, _
                                        ByRef PO_ErrMsg As String) As Integer

        ' Unlike the header and line updates, zero rows matched returns -150 here, letting callers
        ' treat it as a row removed elsewhere; other failures are -255.
        Update_D36_SIR_KESI = -255
        Try
            PO_ErrMsg = ""

            '-- 仕入消込データ-------------------------------------
            Dim sRet As Com01Def.Com01Err

            '更新
            Dim sqlString As String = ""


            '-- データ更新-----------------------------------------------------

            sqlString = ""
            sqlString &= "UPDATE D36_SIR_KESI "
            sqlString &= "SET "
            sqlString &= " KESI_KIN = " & PI_SirKesiRec.KESI_KIN & ", "
            sqlString &= " KAIK_KESI_KIN = " & PI_SirKesiRec.KAIK_KESI_KIN & ", "
            sqlString &= " MIHA_KESI_KIN = " & PI_SirKesiRec.MIHA_KESI_KIN & ", "
            sqlString &= " MNT_YMD = '" & EscSql(PI_MntYmd) & "', "
            sqlString &= " CHG_YMD = '" & EscSql(PI_MntYmd) & "', "
            sqlString &= " INPMAN = '" & EscSql(FK01.gstrInpMan) & "', "
            ' Raises the row version; no earlier step compares it, so this method does not detect
            ' concurrent changes by itself.
            sqlString &= " CNTER = CNTER + 1 "
            sqlString &= "WHERE "
            ' All five key parts must match the stored row; only the three amounts and the
            ' maintenance columns change.
            sqlString &= " DATA_NO = " & PI_SirKesiRec.DATA_NO & " AND "
            sqlString &= " MEI_SEQ = " & PI_SirKesiRec.MEI_SEQ & " AND "
            sqlString &= " GYO_SYU_FL = " & PI_SirKesiRec.GYO_SYU_FL & " AND "
            sqlString &= " SHA_DATA_NO = " & PI_SirKesiRec.SHA_DATA_NO & " AND "
            sqlString &= " KAISYA_CD = '" & EscSql(PI_SirKesiRec.KAISYA_CD) & "' "

            Dim RecCnt As Integer = 0
            sRet = m_Com01.RunSql(sqlString, RecCnt)
            If sRet = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" _
                            & vbCrLf & "(仕入消込データ　仕入データNo[" & PI_SirKesiRec.DATA_NO & "]　仕入明細SEQ[" & PI_SirKesiRec.MEI_SEQ & "]　行種類ﾌﾗｸﾞ[" & PI_SirKesiRec.GYO_SYU_FL _
                            & "]　支払データNo[" & PI_SirKesiRec.SHA_DATA_NO & "])"
                Exit Function

            ElseIf sRet = Com01Def.Com01Err.Ok Then
                '該当データがなければ.Ok
                '更新したレコード数をチェック
                If RecCnt = 0 Then
                    'データなし
                    Update_D36_SIR_KESI = -150
                    ' Set together with the -150 code assigned just above, so the caller gets both
                    ' the distinct code and a message naming the key.
                    PO_ErrMsg = "更新データがありませんでした。" _
                                & vbCrLf & "(仕入消込データ　仕入データNo[" & PI_SirKesiRec.DATA_NO & "]　仕入明細SEQ[" & PI_SirKesiRec.MEI_SEQ & "]　行種類ﾌﾗｸﾞ[" & PI_SirKesiRec.GYO_SYU_FL _
                                & "]　支払データNo[" & PI_SirKesiRec.SHA_DATA_NO & "])"
                    Exit Function
                End If
            Else
                PO_ErrMsg = "仕入消込データの更新に失敗しました。" _
                    & vbCrLf & "(仕入消込データ　仕入データNo[" & PI_SirKesiRec.DATA_NO & "]　仕入明細SEQ[" & PI_SirKesiRec.MEI_SEQ & "]　行種類ﾌﾗｸﾞ[" & PI_SirKesiRec.GYO_SYU_FL _
                    & "]　支払データNo[" & PI_SirKesiRec.SHA_DATA_NO & "])"
                Exit Function
            End If


            Update_D36_SIR_KESI = 0

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                                   & sf.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) _
                                   & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 仕入消込データを１件削除する
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_SirDataNo">仕入データNo</param>
    ''' <param name="PI_SirMeiSeq">仕入明細SEQ</param>
    ''' <param name="PI_SirGyoSyuFl">仕入行種類ﾌﾗｸﾞ</param>
    ''' <param name="PI_ShaDataNo">支払データNo</param>
    ''' <param name="PO_ErrMsg">[OUT]エラー時:エラーメッセージ</param>
    ''' <returns>0:正常終了 0以外:異常終了</returns>
    ''' <remarks></remarks>
    Public Function Delete_D36_SIR_KESI(ByVal PI_KaisyaCd As String, _
                                        ByVal PI_SirDataNo As Integer, _
                                        ByVal PI_SirMeiSeq As Integer, _
                                        ByVal PI_SirGyoSyuFl As FKDef.genmGyoSyuFl, _
                                        ByVal PI_ShaDataNo As Integer, _
                                        ByRef PO_ErrMsg As String) As Integer

        ' Deletes at most the one row with this full key; returns 0 even if none matched.
        Delete_D36_SIR_KESI = -255

        Try
            PO_ErrMsg = ""

            '-- D36_SIR_KESI
            Dim sRet As Com01Def.Com01Err
            Dim sqlString As String = ""

            '削除
            sqlString = ""
            sqlString &= "DELETE FROM D36_SIR_KESI "
            sqlString &= "WHERE "
            sqlString &= " DATA_NO = " & PI_SirDataNo & " AND "
            sqlString &= " MEI_SEQ = " & PI_SirMeiSeq & " AND "
            ' The enum is converted to its number for the SQL, so it must match the integer stored
            ' in GYO_SYU_FL.
            sqlString &= " GYO_SYU_FL = " & CInt(PI_SirGyoSyuFl) & " AND "
            sqlString &= " SHA_DATA_NO = " & PI_ShaDataNo & " AND "
            sqlString &= " KAISYA_CD = '" & EscSql(PI_KaisyaCd) & "' "
            Dim RecCnt As Integer = 0
            sRet = m_Com01.RunSql(sqlString, RecCnt)
            If sRet = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg _
                           & vbCrLf & "(仕入消込データ　仕入データNo[" & PI_SirDataNo & "]　仕入明細SEQ[" & PI_SirMeiSeq & "]　支払データNo[" & PI_ShaDataNo & "])"
                Exit Function

            ElseIf sRet <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "仕入消込データの更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg _
                          & vbCrLf & "(仕入消込データ　仕入データNo[" & PI_SirDataNo & "]　仕入明細SEQ[" & PI_SirMeiSeq & "]　支払データNo[" & PI_ShaDataNo & "])"
                Exit Function
            End If

            Delete_D36_SIR_KESI = 0

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                                   & sf.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) _
                                   & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 指定された支払データNoの仕入消込データを全て削除する
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_ShaDataNo">支払データNo</param>
    ''' <param name="PO_ErrMsg">[OUT]エラー時:エラーメッセージ</param>
    ''' <returns>0:正常終了 0以外:異常終了</returns>
    ''' <remarks></remarks>
    Public Function Delete_D36_SIR_KESI(ByVal PI_KaisyaCd As String, _
                                        ByVal PI_ShaDataNo As Integer, _
                                        ByRef PO_ErrMsg As String) As Integer

        ' Removes every clearing row for one payment, whatever purchase lines they point at;
        ' DeleteOneDenpyo relies on this to clean up a deleted payment.
        Delete_D36_SIR_KESI = -255 '関数戻り値（０で正常終了）

        Try
            PO_ErrMsg = ""

            '-- D36_SIR_KESI
            Dim sRet As Com01Def.Com01Err

            '削除
            Dim sqlString As String = ""


            '-- 削除
            sqlString = ""
            sqlString &= "DELETE FROM D36_SIR_KESI "
            sqlString &= "WHERE "
            ' Matched on SHA_DATA_NO, the payment side, not DATA_NO, which here names the purchase
            ' slip.
            sqlString &= " SHA_DATA_NO = " & PI_ShaDataNo & " AND "
            sqlString &= " KAISYA_CD = '" & EscSql(PI_KaisyaCd) & "' "
            Dim RecCnt As Integer = 0
            sRet = m_Com01.RunSql(sqlString, RecCnt)
            If sRet = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg _
                           & vbCrLf & "(仕入消込データ　支払データNo[" & PI_ShaDataNo & "])"
                Exit Function

            ElseIf sRet <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "仕入消込データの更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg _
                          & vbCrLf & "(仕入消込データ　支払データNo[" & PI_ShaDataNo & "])"
                Exit Function
            End If

            Delete_D36_SIR_KESI = 0

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                                   & sf.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) _
                                   & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 仕入消込データを仕入データボディ数分追加する
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_SirDataNo">仕入データNo</param>
    ''' <param name="PI_ShaDataNo">追加する支払データNo</param>
    ''' <param name="PI_MntYmd">更新年月日</param>
    ''' <param name="PO_ErrMsg">[OUT]エラー時:エラーメッセージ</param>
    ''' <remarks></remarks>
    Public Function Insert_D36_SIR_KESI(ByVal PI_KaisyaCd As String, _
                                        ByVal PI_SirDataNo As Integer, _
                                        ByVal PI_ShaDataNo As Integer, _
                                        ByVal PI_MntYmd As String, _
                                        ByRef PO_ErrMsg As String) As Integer

        ' Creates one clearing row for each qualifying line of the purchase slip in one INSERT ...
        ' SELECT, all pointing at PI_ShaDataNo; -255 for every failure, and a line that already
        ' has a row for this payment makes the whole statement fail as a duplicate key.
        Insert_D36_SIR_KESI = -255
        Dim sRet As Com01Def.Com01Err
        Dim sqlString As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""

            '-- D36_SIR_KESI
            '追加
            sqlString.Length = 0
            ' The amounts are computed in SQL from D32_SIR_BD and C06_DENKU, so the caller passes
            ' only the two slip numbers.
            sqlString.AppendLine("INSERT INTO D36_SIR_KESI (")
            sqlString.AppendLine(" KAISYA_CD, ")
            sqlString.AppendLine(" DATA_NO, ")
            sqlString.AppendLine(" MEI_SEQ, ")
            sqlString.AppendLine(" GYO_SYU_FL, ")
            sqlString.AppendLine(" SHA_DATA_NO, ")
            sqlString.AppendLine(" KESI_KIN, ")
            sqlString.AppendLine(" KAIK_KESI_KIN, ")
            sqlString.AppendLine(" MIHA_KESI_KIN, ")
            sqlString.AppendLine(" TRK_YMD, ")
            sqlString.AppendLine(" MNT_YMD, ")
            sqlString.AppendLine(" CHG_YMD, ")
            sqlString.AppendLine(" INPMAN ")
            sqlString.AppendLine(") ")
            sqlString.AppendLine("SELECT ")
            sqlString.AppendLine(" D32.KAISYA_CD, ")
            sqlString.AppendLine(" D32.DATA_NO, ")
            sqlString.AppendLine(" D32.MEI_SEQ, ")
            sqlString.AppendLine(" D32.GYO_SYU_FL, ")
            ' The payment number is a constant column, so every created row points at the same
            ' payment.
            sqlString.AppendLine(" " & PI_ShaDataNo & " AS SHA_DATA_NO, ")
            ' CASE branches are tested in order. A tax-slip code (ZEIDEN_FL ZeideenAri) always
            ' uses the lump-sum tax amounts, and only otherwise does code "114" or the plain KIN
            ' decide the value.
            sqlString.AppendLine(" (CASE ")
            sqlString.AppendLine("   WHEN (C06.ZEIDEN_FL = " & FKDef.genmZeidenFl.ZeideenAri & ") THEN D32.IKKATUZEI ")
            sqlString.AppendLine("   ELSE D32.KIN ")
            sqlString.AppendLine("  END) AS KESI_KIN, ")
            ' Example for a non-tax code: a code 114 line with KIN 800 gives KESI_KIN 800,
            ' KAIK_KESI_KIN 0 and MIHA_KESI_KIN 800, while a line of another code with KIN 300
            ' gives 300, 300 and 0.
            sqlString.AppendLine(" (CASE ")
            sqlString.AppendLine("   WHEN (C06.ZEIDEN_FL = " & FKDef.genmZeidenFl.ZeideenAri & ") THEN D32.KAIK_IKKATUZEI ")
            sqlString.AppendLine("   WHEN (D32.DENKU_CD = '114') THEN 0 ")
            sqlString.AppendLine("   ELSE D32.KIN ")
            sqlString.AppendLine("  END) AS KAIK_KESI_KIN, ")
            ' For non-tax lines the MIHA_ share is 0 unless the code is "114", which moves the
            ' whole KIN there.
            sqlString.AppendLine(" (CASE ")
            sqlString.AppendLine("   WHEN (C06.ZEIDEN_FL = " & FKDef.genmZeidenFl.ZeideenAri & ") THEN D32.MIHA_IKKATUZEI ")
            sqlString.AppendLine("   WHEN (D32.DENKU_CD = '114') THEN D32.KIN ")
            sqlString.AppendLine("   ELSE 0 ")
            sqlString.AppendLine("  END) AS MIHA_KESI_KIN, ")
            sqlString.AppendLine(" '" & EscSql(PI_MntYmd) & "' AS TRK_YMD, ")
            sqlString.AppendLine(" '" & EscSql(PI_MntYmd) & "' AS MNT_YMD, ")
            sqlString.AppendLine(" '" & EscSql(PI_MntYmd) & "' AS CHG_YMD, ")
            sqlString.AppendLine(" '" & EscSql(FK01.gstrInpMan) & "' AS INPMAN ")
            sqlString.AppendLine("FROM ")
            sqlString.AppendLine(" D32_SIR_BD AS D32 ")
            sqlString.AppendLine(" INNER JOIN C06_DENKU AS C06 ON ")
            sqlString.AppendLine("  (D32.KAISYA_CD = C06.KAISYA_CD AND ")
            sqlString.AppendLine("   D32.DENKU_CD = C06.DENKU_CD) ")
            sqlString.AppendLine("WHERE ")
            ' The purchase slip is matched by DATA_NO and company only; there is no check that it
            ' belongs to the same supplier as the payment.
            sqlString.AppendLine(" D32.DATA_NO = " & PI_SirDataNo & " AND ")
            ' Only lines whose code has GENKAKE_FL Genka are included; lines of other codes get no
            ' clearing row.
            sqlString.AppendLine(" C06.GENKAKE_FL = " & FKDef.genmGenkakeFl.Genka & " AND ")
            ' Leaves out lines with nothing to clear: a tax-slip line whose IKKATUZEI is 0, or any
            ' other line whose KIN is 0.
            sqlString.AppendLine(" NOT( ")
            sqlString.AppendLine("     (C06.ZEIDEN_FL = " & FKDef.genmZeidenFl.ZeideenAri & " AND D32.IKKATUZEI = 0) OR ")
            sqlString.AppendLine("     (C06.ZEIDEN_FL <> " & FKDef.genmZeidenFl.ZeideenAri & " AND D32.KIN = 0) ")
            sqlString.AppendLine("    ) AND ")
            ' The company condition closes the AND chain; the C06 join carries the same company
            ' through D32.KAISYA_CD.
            sqlString.AppendLine(" D32.KAISYA_CD = '" & EscSql(PI_KaisyaCd) & "' ")
            Dim RecCnt As Integer = 0
            sRet = m_Com01.RunSql(sqlString.ToString, RecCnt)
            If sRet = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" _
                            & vbCrLf & "(仕入消込データ　仕入データNo[" & PI_SirDataNo & "]　支払データNo[" & PI_ShaDataNo & "])"
                Exit Function

            ElseIf sRet = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" _
                           & vbCrLf & "(仕入消込データ　仕入データNo[" & PI_SirDataNo & "]　支払データNo[" & PI_ShaDataNo & "])"
                Exit Function

            ElseIf sRet <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "仕入消込データの追加に失敗しました。" _
                            & vbCrLf & "(仕入消込データ　仕入データNo[" & PI_SirDataNo & "]　支払データNo[" & PI_ShaDataNo & "])"
                Exit Function
            End If

            Insert_D36_SIR_KESI = 0

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                                   & sf.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) _
                                   & sf.GetMethod.Name
        End Try

    End Function

#End Region

End Class
