Option Strict Off
Imports System.Text
''' <summary>
''' Not every column appears in the item list, but CheckDataLine still accepts any column that
''' m_arrID maps.
''' </summary>
Module MDL_F01_Toksk

    ''' <summary>
    ''' C_PG_ID is the key passed to FK01_GetKengen for the rights check.
    ''' </summary>
    Private Const C_PG_ID As String = "M32"

    '========================================================
    ' 機能      : 得意先マスタのインポート
    ' 返り値    : 0=正常終了、0>その他
    ' 機能説明  : 
    ' 引数　　　: PI_FilePath   :インポートファイル
    '             PO_ErrMsg   : エラーメッセージ返し
    ' 備考      : 
    '========================================================
    Public Function Import_Toksk(ByVal PI_FilePath As String, ByVal PI_IdLineNo As Integer, ByRef PO_ErrMsg As String) As Integer

        ' intKengen receives the user's rights value by reference from FK01_GetKengen. It is only
        ' handed on to the two FK01_Kengen_Can tests. The Nothing initializer leaves it at 0 until
        ' that call fills it.
        Dim intKengen As Integer = Nothing
        ' blnTrans is True only between a successful BeginTrans and the Commit. Finally reads it
        ' together with intRtn to decide whether RollBack is needed, so it has to be set right
        ' after the transaction opens and cleared right after Commit.
        Dim blnTrans As Boolean = False
        ' intRtn stays -255 on every path except the one that reaches the end of Try after Commit.
        ' That is why Finally can treat any other value as a failed import.
        Dim intRtn As Integer = -255

        ' rtn holds each callee's result in turn. It is only compared and never returned, because
        ' the function result comes from intRtn.
        Dim rtn As Integer

        ' Every failure inside this block fills PO_ErrMsg and then uses Exit Try. Control
        ' therefore always passes through Finally and reaches the single Return at the end.
        Try

            ' The message is cleared first, so a successful run returns an empty PO_ErrMsg even if
            ' the caller passed in text from an earlier call.
            PO_ErrMsg = ""

            ' The counters are module-level and carry over from a previous run unless reset here.
            m_insCnt = 0
            m_updCnt = 0

            ' Both add and edit rights are required, even if every row in the file turns out to be
            ' new or every row already exists.
            rtn = FK01.FK01_GetKengen(C_PG_ID, FK01.gstrInpMan, intKengen, PO_ErrMsg)
            ' A negative result from the rights lookup ends the import with whatever message
            ' FK01_GetKengen wrote into PO_ErrMsg. No file has been read and no transaction exists
            ' yet.
            If rtn < 0 Then Exit Try
            ' Or evaluates both sides, so both rights tests always run. If either one returns
            ' False, the import is refused before the file is opened.
            If FK01.FK01_Kengen_CanAdd(intKengen) = False Or FK01.FK01_Kengen_CanEdit(intKengen) = False Then
                PO_ErrMsg = "得意先登録の追加、変更権限がありません"
                Exit Try
            End If

            ' VB string comparison treats Nothing as equal to "", so a path passed as Nothing is
            ' caught here as well and does not reach ReadAllLines.
            If PI_FilePath = "" Then
                PO_ErrMsg = "得意先マスタインポートのファイルパスが指定されていません"
                Exit Try
            End If

            'ファイルの読み込み・配列に格納
            m_frmSyori.SetBarValue(1, 0, 0)

            ' txtLine holds every line of the file, including any lines before PI_IdLineNo. Both
            ' passes below start at PI_IdLineNo, so those earlier lines are read but never split
            ' or checked.
            Dim txtLine() As String
            ' 0 reads the file as code page 932 (Shift_JIS), and any other value reads it as 65001
            ' (UTF-8).
            If m_txtCharactorCode = 0 Then
                ' Shift_JISで読む場合...
                txtLine = System.IO.File.ReadAllLines(PI_FilePath, System.Text.Encoding.GetEncoding(932))
            Else
                ' UTF-8で読む場合...
                txtLine = System.IO.File.ReadAllLines(PI_FilePath, System.Text.Encoding.GetEncoding(65001))
            End If
            ' The whole file is read into memory before any master data is loaded. A missing or
            ' unreadable file therefore throws during the read and is reported by the Catch block
            ' while no transaction is open.
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            ' A cancel is only noticed where CancelClicked is tested after DoEvents. A cancel at
            ' this point comes before BeginTrans, so Finally has nothing to roll back.
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            'マスタの全件取得
            rtn = GetMasterList_NeedAlways(PO_ErrMsg)
            ' GetMasterList_NeedAlways must run before the row checks. It creates m_clsToksk and
            ' m_clsKaisyu and fills the reference lists and m_defaultKaisyuCd, and CheckDataLine
            ' reads all of these for every row.
            If rtn <> ConstCls.RTN_NORMAL Then
                Exit Try
            End If

            ' GetOtherMaster reads m_arrID to set the column-presence flags and to load the
            ' account and supplier lists. The caller must therefore fill m_arrID before calling
            ' Import_Toksk.
            rtn = GetOtherMaster(PO_ErrMsg)
            If rtn <> ConstCls.RTN_NORMAL Then
                Exit Try
            End If

            ' Each line is counted once in each of the two passes, so the bar range is twice the
            ' line count.
            m_frmSyori.SetBarValue(txtLine.Length * 2, 0, 0)

            ' The first pass only collects every customer code in the file into m_arrCd. This lets
            ' a SEQSK_CD in one row point to a customer that is added by a later row of the same
            ' import and so is not yet in the database.
            m_arrCd.Clear()
            'データのチェック
            For index As Integer = PI_IdLineNo To txtLine.Length - 1
                Dim p_Line() As String
                p_Line = Nothing
                p_Line = txtLine(index).Split(ControlChars.Tab) 'TAB区切り

                ' This separator rule must match the one in CheckDataLine, which splits every line
                ' again in the second pass. An m_txtSeparator of 0 means tab, and any other value
                ' means comma.
                If m_txtSeparator = 0 Then
                    p_Line = txtLine(index).Split(ControlChars.Tab) 'TAB区切り
                Else
                    p_Line = txtLine(index).Split(",") 'カンマ区切り
                End If
                ' A line with fewer fields than mapped columns stops the whole import, not just
                ' that line. A blank line splits into one field, so it stops the import too unless
                ' only one column is mapped. Extra trailing fields are ignored.
                If p_Line.Length < m_arrID.Count Then
                    ' The test runs before BeginTrans. A short line anywhere in the data range
                    ' therefore stops the import before any record is locked or written.
                    PO_ErrMsg = "ファイルの項目数が足りません"
                    Exit Try
                End If
                ' Field positions and m_arrID entries match one to one. Field intI of the line
                ' holds the item whose MyId is m_arrID(intI).
                For intI As Integer = 0 To m_arrID.Count - 1

                    ' The trimmed field is written back into p_Line, and wk is trimmed again from
                    ' it. Only wk is used after this.
                    p_Line(intI) = p_Line(intI).Trim
                    Dim wk As String = p_Line(intI).Trim

                    ' The empty test guards Substring(0, 1), which would throw on an empty string.
                    If wk <> "" Then
                        ' At most one double quote is removed from each end. For example, "ABC"
                        ' becomes ABC. A separator inside quotes still splits the field.
                        If wk.Substring(0, 1) = ControlChars.Quote Then
                            wk = wk.Substring(1)
                        End If
                        ' The second empty test covers a field made of one quote. For example, a
                        ' lone " becomes "" after the first strip, and without this test Substring
                        ' would be called with a start of -1.
                        If wk <> "" AndAlso wk.Substring(wk.Length - 1, 1) = ControlChars.Quote Then
                            wk = wk.Substring(0, wk.Length - 1)
                        End If
                    End If

                    ' Only the item ID of the column decides what happens to the value. In this
                    ' pass every ID except TOKSK_CD is passed over.
                    Select Case m_arrID(intI)
                        Case MyId.TOKSK_CD
                            ' Codes are collected as they appear, with no validation and no
                            ' removal of duplicates. A malformed code collected here is still
                            ' rejected by the TOKSK_CD checks in CheckDataLine when its own row is
                            ' reached.
                            m_arrCd.Add(wk)
                            ' Only the code column is needed in this pass, so the scan stops at
                            ' it. If no column maps to TOKSK_CD, m_arrCd stays empty and SEQSK_CD
                            ' can only match existing records.
                            Exit For

                    End Select
                Next

                ' The same progress step is used in both passes. This matches the doubled bar
                ' range set before the first pass.
                m_frmSyori.CountUp(3)  'ｲﾝﾎﾟｰﾄ時のﾁｪｯｸ処理用
                Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next

            ' arlt receives a Product_Tk for each row that passes every check. Nothing is written
            ' until the whole file has been checked, so a bad row near the end stops the import
            ' before any insert or update.
            Dim arlt As New ArrayList

            '新規追加or更新のデータチェック
            If gcnnMain.BeginTrans <> ConstCls.RTN_NORMAL Then
                ' At this point blnTrans is still False, so Finally does not try to roll back a
                ' transaction that never started.
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            blnTrans = True

            ' The second pass covers the same line range as the first. Every row is checked in
            ' full against the database before any row is written.
            For index As Integer = PI_IdLineNo To txtLine.Length - 1

                'レコード存在チェック時の制約サーチ用
                Dim tokskStruct As New CLS_M32_Toksk.gtypToksk
                ' index + 1 is the 1-based file line shown in dialogs and messages.
                rtn = CheckDataLine(index + 1, txtLine(index), tokskStruct, PO_ErrMsg)
                ' Any negative result from CheckDataLine stops the whole import. No mode exists
                ' that skips a single bad row and carries on.
                If rtn < ConstCls.RTN_NORMAL Then
                    ' -100 comes from CheckDataLine when the user answers No to a duplicate
                    ' dialog. PO_ErrMsg is then empty on purpose, so no line prefix is added and
                    ' the import ends with -255 and an empty message.
                    If rtn <> -100 Then PO_ErrMsg = CStr(index + 1) & "行目" & vbCrLf & PO_ErrMsg
                    Exit Try
                End If

                ' FncErrCheck runs on the fully merged struct. All of its messages are listed
                ' under the line number and the first failing line ends the import.
                Dim arlErr As List(Of MstDef.gtypMstErrCheck) = m_clsToksk.FncErrCheck(tokskStruct, PO_ErrMsg)
                ' FncErrCheck returns a list of problems for the merged row. When its count
                ' differs from RTN_NORMAL the row fails, and every entry of the list is shown as
                ' its own bullet line.
                If arlErr.Count <> ConstCls.RTN_NORMAL Then
                    ' This overwrites whatever FncErrCheck wrote into PO_ErrMsg. Only the ErrMsg
                    ' of each list entry reaches the user.
                    PO_ErrMsg = CStr(index + 1) & "行目" & vbCrLf & "登録前チェックでエラー"
                    For intI As Integer = 0 To arlErr.Count - 1
                        PO_ErrMsg &= vbCrLf & "・" & arlErr(intI).ErrMsg
                    Next
                    Exit Try
                End If

                ' The checked row is kept in memory until the write loop. If two rows carry the
                ' same customer code, both are checked against the database as it was before this
                ' import wrote anything.
                arlt.Add(New Product_Tk(tokskStruct))

                m_frmSyori.CountUp(3)  'ｲﾝﾎﾟｰﾄ時のﾁｪｯｸ処理用
                Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next
            ' ArrayList.Sort is not stable. Records are grouped by OYA_FL, but within a group the
            ' original file order is not kept when they are written.
            arlt.Sort()

            ''更新Procへ処理
            If arlt.Count > 0 Then
                ' The bar is restarted for the write phase with one step per record.
                m_frmSyori.SetBarValue(arlt.Count, 0, 0)

                ' Records are written in the sorted order of arlt, which can differ from the file
                ' order. A failure on any record exits with the transaction still open, and
                ' Finally then rolls back every earlier write.
                For Each tokskSort As Product_Tk In arlt
                    Dim tokskstruct As New CLS_M32_Toksk.gtypToksk
                    ' The struct kept by Product_Tk is taken back out here, and Kousin writes it
                    ' as is.
                    tokskstruct = tokskSort.gtypToksk
                    ' Kousin chooses insert or update from KousinSiji, which CheckDataLine set in
                    ' the second pass.
                    rtn = Kousin(tokskstruct, PO_ErrMsg)
                    If rtn <> ConstCls.RTN_NORMAL Then
                        ' The customer code is placed in front of Kousin's message because, after
                        ' sorting, the write order no longer matches the file line numbers.
                        PO_ErrMsg = "ｺｰﾄﾞ[" & tokskstruct.CD & "] " & vbCrLf & PO_ErrMsg
                        Exit Try
                    End If
                    ' Each written record advances the write-phase bar by one step.
                    m_frmSyori.CountUp(4)
                    Application.DoEvents()
                    ' A cancel during writing also ends in RollBack, so the records already
                    ' written in this loop are undone.
                    If m_frmSyori.CancelClicked Then
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If
                Next
            End If

            ' Commit runs only after every row has passed its checks and has been written.
            gcnnMain.Commit()
            ' Clearing blnTrans after Commit keeps Finally from calling RollBack on a committed
            ' transaction.
            blnTrans = False
            ' Only this line marks success, and it runs only after Commit has returned without
            ' throwing.
            intRtn = ConstCls.RTN_NORMAL

        Catch ex As Exception

            ' Frame 0 is the current method, so the message ends with this module's type and
            ' method name, not where the exception was thrown.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ' The message is the exception text, a blank line, then the declaring type of this
            ' method and its name. Each function in this module builds its error message the same
            ' way.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetMethod.Name

        Finally
            ' Every Exit Try after BeginTrans arrives here with intRtn still -255. That covers a
            ' failed row, a user "No", a cancel or an exception, and all rows written so far are
            ' rolled back. If Commit itself throws, blnTrans is still True and a rollback is tried
            ' as well.
            If intRtn <> ConstCls.RTN_NORMAL And blnTrans = True Then
                ' RollBack discards every lock and write made since BeginTrans. If RollBack itself
                ' throws, nothing here catches it, and the exception leaves Import_Toksk to the
                ' caller in place of a -255 result.
                gcnnMain.RollBack()
                ' blnTrans is cleared once the rollback has been issued, so the transaction is
                ' treated as closed.
                blnTrans = False
            End If
        End Try
        ' Any path that leaves Try without reaching the end returns -255.
        Return intRtn


    End Function


    ''' <summary>
    ''' Product_Tk wraps one checked row so that ArrayList.Sort can order the write list through
    ''' IComparable. The row itself is handed back unchanged through gtypToksk.
    ''' </summary>
    Public Class Product_Tk
        Implements IComparable
        ''' <summary>
        ''' The wrapped row is set once in the constructor and can only be read afterwards.
        ''' </summary>
        Private _gtypToksk As CLS_M32_Toksk.gtypToksk
        Public ReadOnly Property gtypToksk() As CLS_M32_Toksk.gtypToksk
            Get
                Return _gtypToksk
            End Get
        End Property

        ''' <summary>
        ''' Each row that passes the second pass is wrapped here just before it is added to arlt.
        ''' </summary>
        Public Sub New(ByVal PI_Toksk As CLS_M32_Toksk.gtypToksk)
            _gtypToksk = New CLS_M32_Toksk.gtypToksk
            _gtypToksk = PI_Toksk
        End Sub

        ''' <summary>
        ''' CompareTo reads only OYA_FL. Rows are ordered by that flag alone, and no other field
        ''' affects the write order.
        ''' </summary>
        Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
            ' A null sorts before any record.
            If obj Is Nothing Then
                Return 1
            Else
                ' Only Product_Tk instances can be compared, and mixing in another type throws
                ' while sorting.
                If Me.GetType IsNot obj.GetType() Then
                    ' arlt only ever receives Product_Tk objects, so the import itself does not
                    ' reach this branch.
                    Throw New System.ArgumentException("別の型とは比較できません。", "obj")
                Else

                    ' This sorts in descending OYA_FL order. For example, with Me.OYA_FL = 0 and
                    ' obj's OYA_FL = 1 it returns 1, so the record with the higher OYA_FL comes
                    ' first. Records with equal OYA_FL are compared as equal.
                    Return DirectCast(obj, Product_Tk)._gtypToksk.OYA_FL - Me._gtypToksk.OYA_FL

                End If
            End If
        End Function
    End Class

    '取込み対象データ(ID)定数
    Private Enum MyId
        ''' <summary>
        ''' Values are positional, starting at 0. Members must be added before ListEnd, and the two
        ''' To ranges in SetListTokskItem rely on this order.
        ''' </summary>
        TOKSK_CD     '0
        ''' <summary>
        ''' TOKSK_NM1 also drives two derived values in CheckDataLine: it replaces the RM
        ''' placeholder, and in one accounting setting it fills YAYOI_HJO.
        ''' </summary>
        TOKSK_NM1    '1
        TOKSK_NM2    '2
        KEISYO_NM    '3
        TOKSK_RM     '4
        POST_NO      '5
        ADR1         '6
        ADR2         '7
        TELNO        '8
        FAXNO        '9
        MAIL         '10
        URL          '11
        TOKSK_KM     '12
        GOTANTOU     '13
        EIG_TNT_CD   '14
        ''' <summary>
        ''' When JIGYOU_CD is not mapped, the row keeps FK01.gstrInpJigyou, the office of the
        ''' importing user.
        ''' </summary>
        JIGYOU_CD   '15
        ''' <summary>
        ''' SEQSK_CD is the only column whose check also consults m_arrCd, the list of codes
        ''' collected in the first pass.
        ''' </summary>
        SEQSK_CD     '16
        NYUKIN_GRP_KBN '17
        SIME_TYPE    '18
        ''' <summary>
        ''' KAISYU_CD_TUDO, KAISYU_CD1, CHUKET_KAISYU_CD and HONKET_KAISYU_CD default to
        ''' m_defaultKaisyuCd when their column is absent. When the column is present but blank,
        ''' they become "0000".
        ''' </summary>
        KAISYU_CD_TUDO '19
        SIME_YMD1    '20
        KAISYU_CD1   '21
        CHUKET_MD    '22
        CHUKET_KAISYU_CD '23
        HONKET_MD '24
        HONKET_KAISYU_CD '25
        SEK_PRN_FL '26
        TOKSK_SYUBETU '27
        KNG_HSU_FL '28
        TAX_PROC_FL '29
        TAX_GENBA_BETU  '30
        TAX_HSU_FL '31
        GENKAKE_FL '32
        TESUURYO_FL '33
        TEGATA_SITE   '34
        KOZA_CD '35
        YAYOI_HJO    '36
        ''' <summary>
        ''' YAYOI_HJO, BUGYO_TORISK and DAIJIN_HJO each appear in the item list only for their
        ''' matching FK01.gunyKAIKEI_SOFT value. The duplicate check for each also depends on that
        ''' setting.
        ''' </summary>
        BUGYO_TORISK '37
        DAIJIN_HJO '38
        SOUSAI_SIRSK_CD '39
        ''' <summary>
        ''' IRAININ_NM is the first member of the IRAININ_NM To JIDO_MEIGI range in
        ''' SetListTokskItem. Every member of that range is listed only when
        ''' FK01.gunyFB_HIKI_NYUKIN_OPTION is not 0.
        ''' </summary>
        IRAININ_NM '40
        JIDO_HIKI_YOUHI '41
        JIDO_HIKI_KOZA_FL '42
        JIDO_BANK_CD '43
        JIDO_BANK_NM '44
        JIDO_SITEN_CD '45
        JIDO_SITEN_NM '46
        JIDO_KOZA_SYU '47
        JIDO_KOZA_NO '48
        ''' <summary>
        ''' JIDO_MEIGI is the last member of the auto-debit range, so a new auto-debit item has to
        ''' be added before this member to fall under the same option check.
        ''' </summary>
        JIDO_MEIGI '49
        YSN_T_DAY '50
        YSN_T_GAK '51
        YSN_R_DAY '52
        YSN_R_GAK '53
        HOSYO_SEIQ_FL '54
        HOSYO_NISSU '55
        TKA_SYURUI '56
        TKA_KAKE_RATE '57
        TKA_SYURUI_RENT '58
        TKA_KAKE_RATE_RENT '59
        TKA_SYURUI_KIHON '60
        TKA_KAKE_RATE_KIHON '61
        NHN_PRN_FL '62
        NHNSEQ_PRN_FL '63
        HIKITORI_PRN_FL '64
        KENSYU_PRN_FL '65
        TOKSK_BNR_CD '66
        ''' <summary>
        ''' TOKSK_KBN1 opens the TOKSK_KBN1 To TOKSK_KBN5 range, and the list label number is
        ''' counted from this member.
        ''' </summary>
        TOKSK_KBN1 '67
        TOKSK_KBN2 '68
        TOKSK_KBN3 '69
        TOKSK_KBN4 '70
        TOKSK_KBN5 '71
        BIKOU '72
        BIKOU2 '73
        BIKOU3 '74
        ''' <summary>
        ''' SIYO_KBN is the last real column. ListEnd comes right after it and bounds the loop in
        ''' SetListTokskItem.
        ''' </summary>
        SIYO_KBN '75

        ''' <summary>
        ''' ListEnd is only an upper bound for loops and is never a column.
        ''' </summary>
        ListEnd
    End Enum

    ''' <summary>
    ''' This state is module-level and shared by every call. Each value is reset or reloaded at the
    ''' start of an import or of a row before it is read.
    ''' </summary>
    Private m_existMyRec As Boolean
    ''' <summary>
    ''' m_existIdRm is True when TOKSK_RM is mapped. The NM1 case then leaves RM to that column and
    ''' does not derive RM from NM1.
    ''' </summary>
    Private m_existIdRm As Boolean
    ''' <summary>
    ''' m_existIdYayoiHjo is True when YAYOI_HJO is mapped. The NM1 case then does not fill
    ''' YAYOI_HJO from the name.
    ''' </summary>
    Private m_existIdYayoiHjo As Boolean
    ''' <summary>
    ''' m_existIdSiyoKbn is set by GetOtherMaster when SIYO_KBN is mapped, in the same loop as the
    ''' other two flags.
    ''' </summary>
    Private m_existIdSiyoKbn As Boolean
    ''' <summary>
    ''' m_clsToksk is created fresh by GetMasterList_NeedAlways on every import. CheckDataLine uses
    ''' it for locking, loading myData and the duplicate checks, Import_Toksk uses it for
    ''' FncErrCheck, and Kousin uses it for the writes.
    ''' </summary>
    Private m_clsToksk As CLS_M32_Toksk = Nothing
    ''' <summary>
    ''' Each master object is created on gcnnMain, the same connection that carries the import
    ''' transaction.
    ''' </summary>
    Private m_clsJigyou As CLS_M20_Jigyou = Nothing
    ''' <summary>
    ''' m_clsKaisyu serves two purposes: it fills the cached m_lstKaisyu once, and it runs the
    ''' per-code lookups in the auto-debit check of every row.
    ''' </summary>
    Private m_clsKaisyu As CLS_M23_Kaisyu = Nothing
    ''' <summary>
    ''' m_clsKoza is created only when KOZA_CD is mapped. Otherwise it stays Nothing or keeps the
    ''' object from an earlier import.
    ''' </summary>
    Private m_clsKoza As CLS_M24_Koza = Nothing
    Private m_clsTanto As CLS_M29_Tanto = Nothing
    Private m_clsTokskBnr As CLS_M31_TokskBnr = Nothing
    ''' <summary>
    ''' m_clsSirsk follows the same rule as m_clsKoza, and is created only when SOUSAI_SIRSK_CD is
    ''' mapped.
    ''' </summary>
    Private m_clsSirsk As CLS_M42_Sirsk = Nothing

    'ｾｯﾄまたはﾁｪｯｸ専用エリア
    Private m_lstJigyou As New List(Of CLS_M20_Jigyou.gtypJigyou)
    ''' <summary>
    ''' m_lstKaisyu caches the collection-method rows. The four collection-method cases compare
    ''' trimmed KAISYU_CD values against it, and its first entry can become m_defaultKaisyuCd.
    ''' </summary>
    Private m_lstKaisyu As New List(Of CLS_M23_Kaisyu.gtypKaisyu)
    ''' <summary>
    ''' m_lstKoza is filled only when KOZA_CD is mapped, and only the KOZA_CD case reads it.
    ''' </summary>
    Private m_lstKoza As New List(Of CLS_M24_Koza.gtypKoza)
    ''' <summary>
    ''' m_lstTanto is read only by the EIG_TNT_CD case, which compares trimmed CD values.
    ''' </summary>
    Private m_lstTanto As New List(Of CLS_M29_Tanto.gtypTanto)
    ''' <summary>
    ''' m_lstTokskBnr is read only by the TOKSK_BNR_CD case.
    ''' </summary>
    Private m_lstTokskBnr As New List(Of MstDef.gtypBnr)
    ''' <summary>
    ''' m_lstSirsk is filled and read only when SOUSAI_SIRSK_CD is mapped.
    ''' </summary>
    Private m_lstSirsk As New List(Of CLS_M42_Sirsk.gtypSirsk)

    ''デフォルト値設定用
    Private m_defaultKaisyuCd As String = ""
    Private m_defaultTokskBnrCd As String = "9999"
    ''' <summary>
    ''' m_defaultJigyouCd receives the trimmed code of the first office in m_lstJigyou in
    ''' GetMasterList_NeedAlways.
    ''' </summary>
    Private m_defaultJigyouCd As String = ""

    '========================================================
    ' 機能      : インポート前にテーブル項目をセットするデータ取得
    ' 返り値    : 0=正常、0>エラー
    ' 機能説明  : 
    ' 引数　　　: PO_ErrMsg  :エラーメッセージ返し
    ' 備考      : 
    '========================================================
    Private Function GetMasterList_NeedAlways(ByRef PO_ErrMsg As String) As Integer

        ' rtn holds each Get result in turn. A negative value and the value 15 are handled as
        ' separate failures.
        Dim rtn As Integer
        ' funcName is placed into each "none registered" message, so every such message names the
        ' customer master.
        Const funcName As String = "得意先"

        ' Every Exit Try leaves -255 as the result, and only the last line marks success.
        GetMasterList_NeedAlways = -255

        ' Each Exit Try below leaves the result at -255. The message from the failing call, or the
        ' text set here, is returned to Import_Toksk.
        Try

            PO_ErrMsg = ""

            ' The bar is reset for the master-loading steps. Each load is followed by a progress
            ' step and a cancel test.
            m_frmSyori.SetBarValue(4, 0, 0)

            ' m_clsToksk loads no list here. It is created so that the row checks and the writes
            ' have a fresh object bound to gcnnMain.
            m_clsToksk = New CLS_M32_Toksk(gcnnMain)
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            ' The collection methods are loaded on every import, whatever columns are mapped,
            ' because the four collection-method fields default to an entry of this list.
            m_clsKaisyu = New CLS_M23_Kaisyu(gcnnMain)
            ' A result of 15 is the one the message treats as "no collection method registered".
            ' Negative results stop the import with the message from the call.
            rtn = m_clsKaisyu.GetKaisyu(m_lstKaisyu, PO_ErrMsg, "", 0D)
            If rtn < ConstCls.RTN_NORMAL Then
                Exit Try
            ElseIf rtn = 15 Then
                PO_ErrMsg = "回収方法が１つも登録されていないので" & funcName & "登録はできません"
                Exit Try
            End If
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            m_clsTanto = New CLS_M29_Tanto(gcnnMain)
            ' Sales reps are loaded once, so the EIG_TNT_CD case can check codes in memory and
            ' does not query for each row.
            rtn = m_clsTanto.GetTanto(m_lstTanto, PO_ErrMsg)
            If rtn < ConstCls.RTN_NORMAL Then
                Exit Try
            ElseIf rtn = 15 Then
                PO_ErrMsg = "担当者が１つも登録されていないので" & funcName & "登録はできません"
                Exit Try
            End If
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            m_clsJigyou = New CLS_M20_Jigyou(gcnnMain)
            ' The office list is loaded on every import, and an empty office master refuses the
            ' import even when JIGYOU_CD is not mapped.
            rtn = m_clsJigyou.GetJigyou(m_lstJigyou, PO_ErrMsg)
            If rtn < ConstCls.RTN_NORMAL Then
                Exit Try
            ElseIf rtn = 15 Then
                PO_ErrMsg = "事業所が１つも登録されていないので" & funcName & "登録はできません"
                Exit Try
            End If
            ' The first entry is read only after the rtn = 15 branch for an empty master has
            ' exited.
            m_defaultJigyouCd = m_lstJigyou(0).CD.Trim
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If


            m_clsTokskBnr = New CLS_M31_TokskBnr(gcnnMain)
            ' The customer category list is loaded on every import. An empty category master
            ' refuses the import even when the file has no TOKSK_BNR_CD column.
            rtn = m_clsTokskBnr.GetTokskBnr(m_lstTokskBnr, PO_ErrMsg)
            If rtn < ConstCls.RTN_NORMAL Then
                Exit Try
            ElseIf rtn = 15 Then
                PO_ErrMsg = "得意先分類が１つも登録されていないので" & funcName & "登録はできません"
                Exit Try
            End If
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            Dim flgFind As Boolean = False
            ' The default is cleared before the search, so a code from a previous import cannot
            ' survive.
            m_defaultKaisyuCd = ""

            ' The loop stops at the first entry that matches. flgFind records whether any entry
            ' matched.
            For index As Integer = 0 To m_lstKaisyu.Count - 1
                ' m_defaultKaisyuCd was just set to "", so this only finds an entry whose trimmed
                ' code is blank. In every other case the default becomes the first entry in
                ' m_lstKaisyu.
                If m_lstKaisyu(index).KAISYU_CD.Trim = m_defaultKaisyuCd Then
                    flgFind = True
                    Exit For
                End If
            Next
            ' m_lstKaisyu(0) is read only after the rtn = 15 branch, which reports an empty
            ' master, has exited.
            If flgFind = False Then m_defaultKaisyuCd = m_lstKaisyu(0).KAISYU_CD.Trim
            ' Success is set only after all four lists have loaded and the default collection code
            ' has been chosen.
            GetMasterList_NeedAlways = ConstCls.RTN_NORMAL
        Catch ex As Exception

            ' Like Import_Toksk, this reports the exception text followed by the type and name of
            ' this method.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetMethod.Name

        End Try

    End Function

    '========================================================
    ' 機能      : インポートファイルにその項目があった場合に関連する値を取得
    ' 返り値    : 0=正常、0>エラー
    ' 機能説明  : 
    ' 引数　　　: PO_ErrMsg  :エラーメッセージ返し
    ' 備考      : 
    '========================================================
    Private Function GetOtherMaster(ByRef PO_ErrMsg As String) As Integer

        ' The result stays -255 unless the loop over m_arrID completes.
        GetOtherMaster = -255

        Try

            ' The message is cleared first, so a successful run returns it empty.
            PO_ErrMsg = ""

            'インポートファイル上に存在するか否か
            m_existIdRm = False '20190521　追加
            ' These flags are module-level. Clearing them here keeps a column that was mapped in a
            ' previous import from counting in this one.
            m_existIdYayoiHjo = False
            m_existIdSiyoKbn = False

            ' The KOZA and SIRSK lists are loaded only when their column is mapped, and those
            ' lists are used only in the cases for the same columns. The flags are cleared first
            ' because they outlive the previous import.
            For index As Integer = 0 To m_arrID.Count - 1

                '20190521　追加
                If m_arrID(index) = MyId.TOKSK_RM Then
                    m_existIdRm = True
                End If

                'ﾁｪｯｸ時に弥生補助の値存在チェックに必要
                If m_arrID(index) = MyId.YAYOI_HJO Then
                    m_existIdYayoiHjo = True
                End If

                If m_arrID(index) = MyId.SIYO_KBN Then
                    m_existIdSiyoKbn = True
                End If


                ' The lists load inside the same loop as the flag tests. A list is loaded once for
                ' each matching entry of m_arrID.
                Select Case m_arrID(index)
                    Case MyId.KOZA_CD
                        m_clsKoza = New CLS_M24_Koza(gcnnMain)
                        ' A negative result ends the import with the message from GetKoza. This
                        ' happens before BeginTrans, so there is nothing to roll back.
                        If m_clsKoza.GetKoza(m_lstKoza, PO_ErrMsg) < 0 Then
                            Exit Try
                        End If
                    Case MyId.SOUSAI_SIRSK_CD
                        m_clsSirsk = New CLS_M42_Sirsk(gcnnMain)
                        ' The supplier list follows the same rule, and a negative result from
                        ' GetSirsk ends the import with its message.
                        If m_clsSirsk.GetSirsk(m_lstSirsk, PO_ErrMsg) < 0 Then
                            Exit Try
                        End If
                End Select
            Next

            ' Success here means every mapped optional list has loaded. Columns that are not
            ' mapped load nothing.
            GetOtherMaster = ConstCls.RTN_NORMAL
        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetMethod.Name

        End Try

    End Function

    '========================================================
    ' 機能      : 行データをチェックし、テーブル項目値をセット
    ' 返り値    : 0=正常、0>エラー
    ' 機能説明  : 行データをチェックし、テーブル項目値をセット
    ' 引数　　　: PI_LineNo  :エラー書き込み時に付与する行数
    '             PI_Line    :行データ
    '             PO_Struct  :項目値セットStruct
    '             PO_ErrMsg  :エラーメッセージ返し
    ' 備考      : 
    '========================================================
    Private Function CheckDataLine(ByVal PI_LineNo As Integer, ByVal PI_Line As String, ByRef PO_Struct As CLS_M32_Toksk.gtypToksk, ByRef PO_ErrMsg As String) As Integer

        ' rtn holds the results of FncLockMyRec, GetOneToksk, FK02_Search_Seqsk, the three
        ' duplicate checks and GetKaisyu.
        Dim rtn As Integer
        Dim arrColumn() As String
        Dim strColumn As String
        ' blnFind is shared by every code-lookup loop and is set to False before each search.
        Dim blnFind As Boolean
        ' strItemNm builds the prefix with the item name and a 1-based column number. For example,
        ' index 0 gives "(1列目)".
        Dim strItemNm As String

        Dim objSJISEncoding As Encoding

        ' The result stays -255 for every failure except the user's "No" in a duplicate dialog,
        ' which sets -100.
        CheckDataLine = -255

        ' Byte checks always use Shift_JIS, whichever encoding was chosen to read the file.
        objSJISEncoding = Encoding.GetEncoding("Shift_JIS")

        Try

            ' The message is cleared first, so a row that passes returns it empty.
            PO_ErrMsg = ""

            'インスタンスのクリア
            PO_Struct.Initialize(True)

            ' A placeholder name is used until NM1 or RM is given, and the NM1 case treats it like
            ' a blank RM.
            PO_Struct.NM1 = "(名称なし)"
            ' If neither NM1 nor RM is mapped, a new record still carries this placeholder text
            ' when it reaches FncErrCheck.
            PO_Struct.RM = "(名称なし)"
            ' The collection-method codes start at the default chosen in GetMasterList_NeedAlways.
            ' A mapped column replaces them.
            PO_Struct.KAISYU_CD_TUDO = m_defaultKaisyuCd
            PO_Struct.KAISYU_CD1 = m_defaultKaisyuCd
            PO_Struct.CHUKET_KAISYU_CD = m_defaultKaisyuCd
            PO_Struct.HONKET_KAISYU_CD = m_defaultKaisyuCd
            ' The sales rep and office default to the importing user's values. This is the same
            ' gstrInpMan used for the rights check and for INPMAN.
            PO_Struct.EIG_TNT_CD = FK01.gstrInpMan
            ' JIGYOU_CD defaults to FK01.gstrInpJigyou, not to m_defaultJigyouCd.
            PO_Struct.JIGYOU_CD = FK01.gstrInpJigyou
            ' HOSYO_NISSU is set to 0 explicitly after Initialize, so a new record without that
            ' column stores 0.
            PO_Struct.HOSYO_NISSU = 0

            'データの読み込み
            arrColumn = Nothing
            ' The separator rule is the same as in the first pass. The line is split again here
            ' because the first pass kept only the codes.
            If m_txtSeparator = 0 Then
                arrColumn = PI_Line.Split(ControlChars.Tab) 'TAB区切り
            Else
                arrColumn = PI_Line.Split(",") 'カンマ区切り
            End If

            ' The first pass already applied this test to the same lines with the same split.
            If arrColumn.Length < m_arrID.Count Then
                PO_ErrMsg = "ファイルの項目数が足りません"
                Exit Try
            End If
            ' Only mapped columns are read. A column ID with no case here stops the import through
            ' Case Else.
            For index As Integer = 0 To m_arrID.Count - 1

                ' Trimming and quote stripping work exactly as in the first pass. The code
                ' collected into m_arrCd is therefore the same string compared here.
                arrColumn(index) = arrColumn(index).Trim
                Dim strData As String = arrColumn(index).Trim

                If strData <> "" Then
                    If strData.Substring(0, 1) = ControlChars.Quote Then
                        strData = strData.Substring(1)
                    End If
                    If strData <> "" AndAlso strData.Substring(strData.Length - 1, 1) = ControlChars.Quote Then
                        strData = strData.Substring(0, strData.Length - 1)
                    End If
                End If

                ' Each case validates strData and writes one field of PO_Struct. The cases run in
                ' m_arrID order, so a case that reads another field sees that field as earlier
                ' columns left it.
                Select Case m_arrID(index)

                    Case MyId.TOKSK_CD
                        strItemNm = "得意先コード (" & CStr(index + 1) & "列目) "

                        ' An empty code stops the import, because the code is what decides whether
                        ' the row is an add or an update.
                        If strData = "" Then
                            PO_ErrMsg = strItemNm & "が指定されていません"
                            Exit Try
                        End If
                        ' Shift_JIS encodes half-width characters in one byte and full-width
                        ' characters in two. Any mismatch between byte count and character count
                        ' therefore means a full-width character is present. For example, "AB"
                        ' gives 2 = 2, but "Ａ" gives 2 <> 1.
                        If objSJISEncoding.GetByteCount(strData) <> strData.Length Then
                            PO_ErrMsg = strItemNm & "に全角文字が入っています" & "     値 = " & strData
                            Exit Try
                        End If

                        ' The code is rejected if it contains a half-width single quote, while
                        ' name fields below have it replaced with the full-width ’.
                        If strData.IndexOf("'") >= 0 Then
                            PO_ErrMsg = strItemNm & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています" & "     値 = " & strData
                            Exit Try
                        End If

                        ' Each listed symbol is tested on its own, and any one match rejects the
                        ' code. For example, "AB-01" passes this test, while "AB_01" fails on "_".
                        If strData.IndexOf("*") >= 0 _
                            Or strData.IndexOf("/") >= 0 _
                            Or strData.IndexOf("!") >= 0 _
                            Or strData.IndexOf("#") >= 0 _
                            Or strData.IndexOf("&") >= 0 _
                            Or strData.IndexOf("?") >= 0 _
                            Or strData.IndexOf("@") >= 0 _
                            Or strData.IndexOf("(") >= 0 _
                            Or strData.IndexOf(")") >= 0 _
                            Or strData.IndexOf("<") >= 0 _
                            Or strData.IndexOf(">") >= 0 _
                            Or strData.IndexOf("[") >= 0 _
                            Or strData.IndexOf("]") >= 0 _
                            Or strData.IndexOf("「") >= 0 _
                            Or strData.IndexOf("」") >= 0 _
                            Or strData.IndexOf("{") >= 0 _
                            Or strData.IndexOf("}") >= 0 _
                            Or strData.IndexOf("【") >= 0 _
                            Or strData.IndexOf("】") >= 0 _
                            Or strData.IndexOf("|") >= 0 _
                            Or strData.IndexOf("~") >= 0 _
                            Or strData.IndexOf("`") >= 0 _
                            Or strData.IndexOf("^") >= 0 _
                            Or strData.IndexOf("_") >= 0 _
                            Or strData.IndexOf("=") >= 0 _
                            Or strData.IndexOf(":") >= 0 _
                            Or strData.IndexOf(";") >= 0 Then
                            ' The message lists the same symbols that the test rejects.
                            PO_ErrMsg = strItemNm & "に下記いずれかの使用禁止記号が入っています" & vbCrLf & "* / ! # & ? @  () <> [] 「」{} 【】| ~ ` ^ _ = : ; " & vbCrLf & "値 = " & strData
                            Exit Try
                        End If

                        ' Com06_IsCdVal is the last character test on the code. Its message spells
                        ' out which characters may remain.
                        If Com06_IsCdVal(strData) = False Then
                            PO_ErrMsg = strItemNm & "に a～z、A～Z、0～9および、半角記号（+ - $ % \ , .）以外の文字が入っています" & "     値 = " & strData
                            Exit Try
                        End If

                        ' Full-width characters were already rejected, so the character count
                        ' equals the Shift_JIS byte count here. A limit of 14 characters is
                        ' therefore the 14 bytes named in the message.
                        If strData.Length > 14 Then
                            PO_ErrMsg = strItemNm & "が" & 14 & "ﾊﾞｲﾄを超えています" & "     値 = " & strData
                            Exit Try
                        End If

                        ' The stored code is the quote-stripped value, checked for characters and
                        ' length above.
                        PO_Struct.CD = strData
                        ' SEQSK_CD starts as the customer's own code, so a row with no SEQSK_CD
                        ' column is marked Oya below.
                        PO_Struct.SEQSK_CD = PO_Struct.CD

                        ' m_existMyRec is module-level and set only in this case. It decides add
                        ' or update at the end of the row, and Product_Tk keeps the outcome in
                        ' KousinSiji.
                        m_existMyRec = False
                        ' A result of -150 makes the row an add. RTN_NORMAL makes it an update,
                        ' and any other result stops the import with the message from
                        ' FncLockMyRec.
                        rtn = m_clsToksk.FncLockMyRec(PO_Struct.CD, PO_ErrMsg, -1)
                        ' When the code already exists, the rest of the row is merged on top of
                        ' the stored record. When it does not exist, the defaults set at the start
                        ' of this function stay in place.
                        If rtn = ConstCls.RTN_NORMAL Then
                            m_existMyRec = True
                            ' GetOneToksk loads the record, with MstDef.defFindSiyoKbn.All, into
                            ' m_clsToksk.myData, which is read a few lines below.
                            rtn = m_clsToksk.GetOneToksk(PO_Struct.CD, PO_ErrMsg, MstDef.defFindSiyoKbn.All)
                            If rtn < ConstCls.RTN_NORMAL Then
                                Exit Try
                            End If
                            ' For a code that already exists, this replaces the whole struct with
                            ' the stored record. The defaults set above and any columns to the
                            ' left of the code column are discarded, and only the columns to its
                            ' right are applied on top. To keep every file value, the code column
                            ' has to be mapped first.
                            PO_Struct = m_clsToksk.myData
                        ElseIf rtn = -150 Then
                            m_existMyRec = False
                        Else
                            ' Any FncLockMyRec result other than success or -150 ends the import,
                            ' and its message is already in PO_ErrMsg.
                            Exit Try
                        End If

                    Case MyId.SEQSK_CD
                        strItemNm = "請求先コード" & " (" & CStr(index + 1) & "列目 ) "

                        ' Unlike the collection-method columns, a mapped SEQSK_CD column cannot be
                        ' blank.
                        If strData = "" Then
                            PO_ErrMsg = "インポート項目に指定する場合、" & strItemNm & "は必ず値を指定してください"
                            Exit Try
                        End If
                        ' PO_Struct.CD is set only once the TOKSK_CD column has been processed. If
                        ' the code column comes later in m_arrID, this compares against the CD
                        ' left by Initialize, and the lookup below always runs.
                        If strData <> PO_Struct.CD.Trim Then
                            ' When the billing code differs from the row's own code,
                            ' FK02_Search_Seqsk is tried first. Only a result other than
                            ' RTN_NORMAL falls back to the codes from the first pass.
                            rtn = FK02.FK02_Search_Seqsk(strData, False, FK02.FK02Siyokbn.SiyoAll, "")
                            If rtn <> ConstCls.RTN_NORMAL Then
                                Dim blnFindCd As Boolean = False
                                If m_arrCd.Count > 0 Then
                                    ' This is a linear search of the first-pass codes. For
                                    ' example, if row 5 adds customer "B100" and row 3 names
                                    ' "B100" as its billing code, row 3 passes here even though
                                    ' "B100" is not yet stored.
                                    For intI As Integer = 0 To m_arrCd.Count - 1
                                        If strData = m_arrCd(intI) Then
                                            blnFindCd = True
                                            Exit For
                                        End If
                                    Next
                                End If

                                If blnFindCd = False Then
                                    PO_ErrMsg = strItemNm & "に未登録のコードが指定されています" & "     値 = " & strData
                                    Exit Try
                                End If
                            End If
                        End If
                        ' Setting SEQSK_CD here replaces the copy of CD made in the TOKSK_CD case.
                        ' A different value makes the row Ko when OYA_FL is decided at the end.
                        PO_Struct.SEQSK_CD = strData

                    Case MyId.TOKSK_NM1

                        strItemNm = "得意先名１" & " (" & CStr(index + 1) & "列目 ) "

                        If strData = "" Then
                            PO_ErrMsg = "インポート項目に指定する場合、" & strItemNm & "は必ず値を指定してください"
                            Exit Try
                        End If

                        ' Half-width single quotes are replaced, never rejected, in free-text
                        ' fields. The cut to the field's limit follows.
                        strData = strData.Replace("'", "’")
                        ' The cut lengths used for the text fields match the byte figures in the
                        ' SetListTokskItem tooltips, for example 100 for NM1.
                        strData = Com06_StrCut(strData, 100, "L", False)
                        PO_Struct.NM1 = strData

                        'rm 20190521 インポートファイル上にIdが設定されていない場合で、既存レコードにもRmが無い場合のみ初期値設定
                        If Not m_existIdRm Then
                            ' For an existing record, a real RM loaded from the database is kept.
                            ' Only the placeholder or a blank RM is replaced, and the replacement
                            ' is NM1 cut to 20.
                            If PO_Struct.RM.Trim = "(名称なし)" Or PO_Struct.RM.Trim = "" Then
                                PO_Struct.RM = Com06_StrCut(strData, 20, "L", False)
                            End If
                        End If

                        ' This fills YAYOI_HJO from NM1, cut to 24. It applies only when that
                        ' column is absent, the current value is blank, and gunyKAIKEI_SOFT equals
                        ' the member tested here.
                        If Not m_existIdYayoiHjo And PO_Struct.YAYOI_HJO.Trim = "" And FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Yayoi Then
                            ' This fill runs only in the NM1 case, so when NM1 is not mapped
                            ' YAYOI_HJO is never derived.
                            PO_Struct.YAYOI_HJO = Com06_StrCut(strData, 24, "L", False)
                        End If

                    Case MyId.TOKSK_NM2
                        ' NM2 may be blank. For an existing record, a blank cell writes "" over
                        ' the stored value, and the same holds for the other free-text columns.
                        strData = strData.Replace("'", "’")
                        strData = Com06_StrCut(strData, 100, "L", False)
                        PO_Struct.NM2 = strData

                    Case MyId.KEISYO_NM
                        strData = strData.Replace("'", "’")
                        ' KEISYO_NM has the shortest free-text limit, 4, the same figure shown in
                        ' its tooltip.
                        strData = Com06_StrCut(strData, 4, "L", False)
                        PO_Struct.KEISYO_NM = strData

                    Case MyId.TOKSK_RM
                        strItemNm = "得意先略名 (" & CStr(index + 1) & "列目 ) "

                        ' A mapped RM column cannot be blank, so the placeholder is never written
                        ' back from the file.
                        If strData = "" Then
                            PO_ErrMsg = "インポート項目に指定する場合、" & strItemNm & "は必ず値を指定してください"
                            Exit Try
                        End If

                        strData = strData.Replace("'", "’")
                        strData = Com06_StrCut(strData, 20, "L", False)
                        ' An RM given in the file always wins over the value derived in the NM1
                        ' case, whichever column comes first. The NM1 case only replaces a
                        ' placeholder or blank RM.
                        PO_Struct.RM = strData

                    Case MyId.POST_NO
                        strData = strData.Replace("'", "’")
                        strData = Com06_StrCut(strData, 8, "L", False)
                        PO_Struct.POST_NO = strData

                    Case MyId.ADR1
                        strData = strData.Replace("'", "’")
                        strData = Com06_StrCut(strData, 100, "L", False)
                        PO_Struct.ADR1 = strData

                    Case MyId.ADR2
                        strData = strData.Replace("'", "’")
                        strData = Com06_StrCut(strData, 100, "L", False)
                        PO_Struct.ADR2 = strData

                    Case MyId.TELNO
                        strData = strData.Replace("'", "’")
                        strData = Com06_StrCut(strData, 15, "L", False)
                        PO_Struct.TELNO = strData

                    Case MyId.FAXNO
                        strData = strData.Replace("'", "’")
                        strData = Com06_StrCut(strData, 15, "L", False)
                        PO_Struct.FAXNO = strData

                    Case MyId.MAIL
                        strData = strData.Replace("'", "’")
                        strData = Com06_StrCut(strData, 50, "L", False)
                        PO_Struct.MAIL = strData

                    Case MyId.URL
                        strData = strData.Replace("'", "’")
                        strData = Com06_StrCut(strData, 50, "L", False)
                        PO_Struct.URL = strData

                    Case MyId.TOKSK_KM
                        strData = strData.Replace("'", "’")
                        strData = Com06_StrCut(strData, 100, "L", False)
                        PO_Struct.KM = strData

                    Case MyId.GOTANTOU
                        strData = strData.Replace("'", "’")
                        strData = Com06_StrCut(strData, 20, "L", False)
                        PO_Struct.GOTANTOU = strData

                    Case MyId.EIG_TNT_CD
                        strItemNm = "営業担当コード" & " (" & CStr(index + 1) & "列目 ) "

                        ' A mapped EIG_TNT_CD column cannot be blank. When the column is absent,
                        ' the default from FK01.gstrInpMan set at the top stays.
                        If strData = "" Then
                            PO_ErrMsg = "インポート項目に指定する場合、" & strItemNm & "は必ず値を指定してください"
                            Exit Try
                        End If

                        blnFind = False
                        ' The stored code is trimmed before the compare. strData was already
                        ' trimmed when it was read.
                        For intI As Integer = 0 To m_lstTanto.Count - 1
                            If m_lstTanto(intI).CD.Trim = strData Then
                                blnFind = True
                                Exit For
                            End If
                        Next
                        If blnFind = False Then
                            PO_ErrMsg = strItemNm & "に未登録のコードが指定されています" & "     値 = " & strData
                            Exit Try
                        End If
                        PO_Struct.EIG_TNT_CD = strData


                    Case MyId.JIGYOU_CD
                        strItemNm = "事業所コード" & " (" & CStr(index + 1) & "列目 ) "

                        If strData = "" Then
                            ' A mapped JIGYOU_CD column cannot be blank, and its message wording
                            ' differs slightly from the other required columns.
                            PO_ErrMsg = "項目IDを指定する場合、" & strItemNm & "は必ず値を指定してください"
                            Exit Try
                        End If

                        blnFind = False
                        For intI As Integer = 0 To m_lstJigyou.Count - 1
                            If m_lstJigyou(intI).CD.Trim = strData Then
                                blnFind = True
                                Exit For
                            End If
                        Next
                        If blnFind = False Then
                            PO_ErrMsg = "事業所コード (" & CStr(index + 1) & "列目 ) に未登録のコードが指定されています" & "     値 = " & strData
                            Exit Try
                        End If
                        ' The value stored is the file value after it matched a trimmed code in
                        ' m_lstJigyou.
                        PO_Struct.JIGYOU_CD = strData

                    Case MyId.NYUKIN_GRP_KBN
                        strItemNm = "入金グループ" & "(" & CStr(index + 1) & "列目 ) "

                        ' NYUKIN_GRP_KBN has no format or lookup check. Any value, blank included,
                        ' is cut to 10 and stored.
                        strData = Com06_StrCut(strData, 10, "L", False)
                        PO_Struct.NYUKIN_GRP_KBN = strData

                    Case MyId.SIME_TYPE
                        ' Enum columns are compared as strings, so only the exact CStr form
                        ' passes. For example, "01" or "1.0" is rejected even though it is
                        ' numeric. Because of this, CInt below cannot fail.
                        If strData <> CStr(FKDef.genmSimeType.Tudo) And strData <> CStr(FKDef.genmSimeType.Getu) Then
                            PO_ErrMsg = "締切形式 (" & CStr(index + 1) & "列目 ) に " & CStr(FKDef.genmSimeType.Getu) & "," & CStr(FKDef.genmSimeType.Tudo) & " 以外の値が指定されています" & "     値 = " & strData
                            Exit Try
                        End If
                        ' After the string test, strData is the exact text of one of the two enum
                        ' values.
                        PO_Struct.SIME_TYPE = CInt(strData)

                    Case MyId.KAISYU_CD_TUDO
                        ' A non-blank value must equal the trimmed KAISYU_CD of some entry in
                        ' m_lstKaisyu.
                        If strData <> "" Then

                            blnFind = False
                            For intI As Integer = 0 To m_lstKaisyu.Count - 1
                                If m_lstKaisyu(intI).KAISYU_CD.Trim = strData Then
                                    blnFind = True
                                    Exit For
                                End If
                            Next
                            If blnFind = False Then
                                PO_ErrMsg = "回収方法コード都度請求用 (" & CStr(index + 1) & "列目 ) に未登録のコードが指定されています" & "     値 = " & strData
                                Exit Try
                            End If
                        Else
                            ' A present but blank column stores "0000". A column that is absent
                            ' keeps m_defaultKaisyuCd from the defaults at the top, so an empty
                            ' cell and a missing column give different results.
                            strData = "0000"
                        End If

                        PO_Struct.KAISYU_CD_TUDO = strData

                    Case MyId.SIME_YMD1
                        strItemNm = "締日 (" & CStr(index + 1) & "列目 ) "

                        ' Only the numeric form is checked. The 1 to 27, 99 or 0 rule in the
                        ' tooltip is not enforced here.
                        If Not IsNumeric(strData) Then
                            ' IsNumeric("") is False, so a mapped SIME_YMD1 column cannot be
                            ' blank.
                            PO_ErrMsg = strItemNm & "が数値ではありません" & "     値 = " & strData
                            Exit Try
                        End If
                        ' CInt rounds a decimal value. For example, "27.5" is stored as 28.
                        PO_Struct.SIME_YMD1 = CInt(strData)


                    Case MyId.KAISYU_CD1
                        If strData <> "" Then

                            blnFind = False
                            For intI As Integer = 0 To m_lstKaisyu.Count - 1
                                If m_lstKaisyu(intI).KAISYU_CD.Trim = strData Then
                                    blnFind = True
                                    Exit For
                                End If
                            Next
                            If blnFind = False Then
                                PO_ErrMsg = "回収方法コード (" & CStr(index + 1) & "列目 ) に未登録のコードが指定されています" & "     値 = " & strData
                                Exit Try
                            End If
                        Else
                            ' A blank cell gives "0000" here as well, the same as for
                            ' KAISYU_CD_TUDO.
                            strData = "0000"
                        End If
                        PO_Struct.KAISYU_CD1 = strData

                    Case MyId.CHUKET_MD

                        ' CHUKET_MD may be blank and is then stored as "". A blank value also
                        ' makes the auto-debit check skip the CHUKET collection code.
                        If strData <> "" Then
                            strItemNm = "中間決算月日" & " (" & CStr(index + 1) & "列目 ) "

                            ' IsNumeric accepts decimals and signs, so the length and part tests
                            ' that follow do the real format check. For example, "12.5" is numeric
                            ' and four characters long, its month part is 12, and its day part
                            ' ".5" rounds to 0 and is rejected.
                            If Not IsNumeric(strData) Then
                                PO_ErrMsg = strItemNm & "が数値ではありません" & "     値 = " & strData
                                Exit Try
                            End If

                            If strData.Length <> 4 Then
                                PO_ErrMsg = strItemNm & "が4桁(mmdd)ありません" & "     値 = " & strData
                                Exit Try
                            End If

                            ' The first two characters are the month and the last two are the day,
                            ' so "0615" gives month 6 and day 15.
                            Dim intMonth As Integer = CInt(strData.Substring(0, 2))
                            Dim intDay As Integer = CInt(strData.Substring(2, 2))
                            If intMonth < 1 Or intMonth > 12 Then
                                PO_ErrMsg = strItemNm & "の月部分が1～12ではありません" & "     値 = " & strData
                                Exit Try
                            End If
                            ' Valid days are 1 to 27 or 99. For example, "0399" passes and "0331"
                            ' is rejected. An empty value is stored as is.
                            If intDay < 1 Or (intDay > 27 And intDay <> 99) Then
                                PO_ErrMsg = strItemNm & "の日部分が1～27または99ではありません" & "     値 = " & strData
                                Exit Try

                            End If
                        End If
                        ' The value is stored as the original four-character string, not as
                        ' separate numbers.
                        PO_Struct.CHUKET_MD = strData

                    Case MyId.CHUKET_KAISYU_CD
                        If strData <> "" Then
                            blnFind = False
                            For intI As Integer = 0 To m_lstKaisyu.Count - 1
                                If m_lstKaisyu(intI).KAISYU_CD.Trim = strData Then
                                    blnFind = True
                                    Exit For
                                End If
                            Next
                            If blnFind = False Then
                                PO_ErrMsg = "中間決算　回収方法コード (" & CStr(index + 1) & "列目) に未登録のコードが指定されています" & "     値 = " & strData
                                Exit Try
                            End If
                        Else
                            strData = "0000"
                        End If

                        PO_Struct.CHUKET_KAISYU_CD = strData

                    Case MyId.HONKET_MD
                        ' HONKET_MD follows exactly the same rules as CHUKET_MD: blank allowed,
                        ' otherwise four numeric characters with month 1 to 12 and day 1 to 27 or
                        ' 99.
                        If strData <> "" Then
                            strItemNm = "本決算月日" & " (" & CStr(index + 1) & "列目) "

                            If Not IsNumeric(strData) Then
                                PO_ErrMsg = strItemNm & "が数値ではありません" & "     値 = " & strData
                                Exit Try
                            End If

                            If strData.Length <> 4 Then
                                PO_ErrMsg = strItemNm & "が4桁(mmdd)ありません" & "     値 = " & strData
                                Exit Try
                            End If

                            Dim intMonth As Integer = CInt(strData.Substring(0, 2))
                            Dim intDay As Integer = CInt(strData.Substring(2, 2))
                            If intMonth < 1 Or intMonth > 12 Then
                                PO_ErrMsg = strItemNm & "の月部分が1～12ではありません" & "     値 = " & strData
                                Exit Try
                            End If
                            If intDay < 1 Or (intDay > 27 And intDay <> 99) Then
                                PO_ErrMsg = strItemNm & "の日部分が1～27または99ではありません" & "     値 = " & strData
                                Exit Try

                            End If
                        End If
                        ' A blank HONKET_MD is stored as "", which also removes the HONKET slot
                        ' from the auto-debit check.
                        PO_Struct.HONKET_MD = strData

                    Case MyId.HONKET_KAISYU_CD
                        If strData <> "" Then
                            blnFind = False
                            For intI As Integer = 0 To m_lstKaisyu.Count - 1
                                If m_lstKaisyu(intI).KAISYU_CD.Trim = strData Then
                                    blnFind = True
                                    Exit For
                                End If
                            Next
                            If blnFind = False Then
                                PO_ErrMsg = "本決算　回収方法コード (" & CStr(index + 1) & "列目) に未登録のコードが指定されています" & "     値 = " & strData
                                Exit Try
                            End If
                        Else
                            ' A blank cell gives "0000", the same as for the other
                            ' collection-method columns.
                            strData = "0000"
                        End If

                        PO_Struct.HONKET_KAISYU_CD = strData

                    Case MyId.SEK_PRN_FL
                        ' As with SIME_TYPE, the value must equal the CStr text of one of the two
                        ' enum members exactly.
                        If strData <> CStr(FKDef.genmSekPrnFl.None) And strData <> CStr(FKDef.genmSekPrnFl.Normal) Then
                            PO_ErrMsg = "請求書種類 (" & CStr(index + 1) & "列目) に " & CStr(FKDef.genmSekPrnFl.None) & "," & CStr(FKDef.genmSekPrnFl.Normal) & " 以外の値が指定されています" & "     値 = " & strData
                            Exit Try
                        End If
                        PO_Struct.SEK_PRN_FL = CInt(strData)

                    Case MyId.TOKSK_SYUBETU
                        If strData <> CStr(FKDef.genmTokskSyubetu.Normal) And strData <> CStr(FKDef.genmTokskSyubetu.Jisya) Then
                            PO_ErrMsg = "得意先種別 (" & CStr(index + 1) & "列目) に " & CStr(FKDef.genmTokskSyubetu.Normal) & "," & CStr(FKDef.genmTokskSyubetu.Jisya) & " 以外の値が指定されています" & "     値 = " & strData
                            Exit Try
                        End If
                        PO_Struct.TOKSK_SYUBETU = CInt(strData)

                    Case MyId.KNG_HSU_FL
                        ' Three values are accepted here. The same pattern repeats for TAX_HSU_FL.
                        If strData <> CStr(FKDef.genmKngHsuFl.Kirisute) And strData <> CStr(FKDef.genmKngHsuFl.Kiriage) And _
                            strData <> CStr(FKDef.genmKngHsuFl.Sisyagonyu) Then
                            PO_ErrMsg = "金額端数区分 (" & CStr(index + 1) & "列目) に " & CStr(FKDef.genmKngHsuFl.Kirisute) & "," & CStr(FKDef.genmKngHsuFl.Kiriage) & "," & CStr(FKDef.genmKngHsuFl.Sisyagonyu) & " 以外の値が指定されています" & "     値 = " & strData
                            Exit Try
                        End If
                        PO_Struct.KNG_HSU_FL = CInt(strData)

                    Case MyId.TAX_PROC_FL
                        ' Any of the three tax processing values is accepted on its own. This case
                        ' does not look at SIME_TYPE.
                        If strData <> CStr(FKDef.genmTaxProcFl.Seikyu) And strData <> CStr(FKDef.genmTaxProcFl.Denpyou) _
                            And strData <> CStr(FKDef.genmTaxProcFl.Keisan_Sinai) Then
                            PO_ErrMsg = "税処理区分 (" & CStr(index + 1) & "列目) に " & CStr(FKDef.genmTaxProcFl.Seikyu) & "," & CStr(FKDef.genmTaxProcFl.Denpyou) & "," & CStr(FKDef.genmTaxProcFl.Keisan_Sinai) & " 以外の値が指定されています" & "     値 = " & strData
                            Exit Try
                        End If
                        PO_Struct.TAX_PROC_FL = CInt(strData)

                    Case MyId.TAX_GENBA_BETU
                        ' The message lists the accepted values, and the TAX_PROC_FL condition is
                        ' tested separately below.
                        If strData <> CStr(FKDef.genmTaxGenbaBetu.chkOff) And strData <> CStr(FKDef.genmTaxGenbaBetu.chkOn) Then
                            PO_ErrMsg = "現場別請求時外税 (" & CStr(index + 1) & "列目) に " & CStr(FKDef.genmTaxGenbaBetu.chkOff) & "," & CStr(FKDef.genmTaxGenbaBetu.chkOn) & ", 以外の値が指定されています" & "     値 = " & strData
                            Exit Try
                        End If
                        ' Off is accepted whatever TAX_PROC_FL is.
                        If CInt(strData) = FKDef.genmTaxGenbaBetu.chkOff Then   '0：しないであれば判定せずとりこむ
                            ' After the string test, CInt cannot fail.
                            PO_Struct.TAX_GENBA_BETU = CInt(strData)
                        Else
                            ' This reads TAX_PROC_FL as it stands at this point. If the
                            ' TAX_PROC_FL column comes after this one in the file, the check sees
                            ' the default or the stored value, not the file value.
                            If PO_Struct.TAX_PROC_FL = FKDef.genmTaxProcFl.Seikyu Then
                                ' On is accepted only when TAX_PROC_FL already holds Seikyu at
                                ' this point in the row.
                                PO_Struct.TAX_GENBA_BETU = CInt(strData)
                            Else
                                ' This message carries no column number, unlike most messages in
                                ' this function.
                                PO_ErrMsg = "税処理区分が請求時外税ではない場合は現場別請求時外税を有効にできません"
                                Exit Try
                            End If
                        End If

                    Case MyId.TAX_HSU_FL
                        If strData <> CStr(FKDef.genmTaxHsuFl.Kirisute) And strData <> CStr(FKDef.genmTaxHsuFl.Kiriage) And _
                            strData <> CStr(FKDef.genmTaxHsuFl.Sisyagonyu) Then
                            PO_ErrMsg = "税端数区分 (" & CStr(index + 1) & "列目) に " & CStr(FKDef.genmTaxHsuFl.Kirisute) & "," & CStr(FKDef.genmTaxHsuFl.Kiriage) & "," & CStr(FKDef.genmTaxHsuFl.Sisyagonyu) & " 以外の値が指定されています" & "     値 = " & strData
                            Exit Try
                        End If
                        PO_Struct.TAX_HSU_FL = CInt(strData)


                    Case MyId.GENKAKE_FL
                        strItemNm = "現掛区分 (" & CStr(index + 1) & "列目) "

                        ' strItemNm is built only for this message. GENKAKE_FL accepts the two
                        ' enum values in exact text form.
                        If strData <> CStr(FKDef.genmGenKakeFl.Kake) And _
                                strData <> CStr(FKDef.genmGenKakeFl.Genkin) Then
                            PO_ErrMsg = strItemNm & "に " & CStr(FKDef.genmGenKakeFl.Kake) & "," & CStr(FKDef.genmGenKakeFl.Genkin) & " 以外の値が指定されています" & "     値 = " & strData
                            Exit Try
                        End If
                        PO_Struct.GENKAKE_FL = CInt(strData)

                    Case MyId.TESUURYO_FL
                        ' Only the two enum texts pass, so a blank TESUURYO_FL cell is rejected.
                        If strData <> CStr(FKDef.genmTesuuryoFl.Touhou) And _
                            strData <> CStr(FKDef.genmTesuuryoFl.Sakihou) Then
                            PO_ErrMsg = "手数料負担区分 (" & CStr(index + 1) & "列目) に " & CStr(FKDef.genmTesuuryoFl.Touhou) & "," & CStr(FKDef.genmTesuuryoFl.Sakihou) & " 以外の値が指定されています" & "     値 = " & strData
                            Exit Try
                        End If
                        PO_Struct.TESUURYO_FL = CInt(strData)

                    Case MyId.TEGATA_SITE
                        strItemNm = "手形サイト (" & CStr(index + 1) & "列目) "

                        ' A blank TEGATA_SITE fails IsNumeric, so this column cannot be blank when
                        ' mapped.
                        If Not IsNumeric(strData) Then
                            PO_ErrMsg = strItemNm & "が数値ではありません" & "     値 = " & strData
                            Exit Try
                        End If

                        ' CInt rounds to the nearest value, ties to even, before the range test.
                        ' For example, "999.4" becomes 999 and passes, and "999.5" becomes 1000
                        ' and fails.
                        If CInt(strData) < 0 Or CInt(strData) > 999 Then
                            PO_ErrMsg = strItemNm & "が範囲外です(指定可能範囲　0～999)" & "     値 = " & strData
                            Exit Try
                        End If
                        ' CInt is applied again for storage and gives the same rounded value that
                        ' passed the range test.
                        PO_Struct.TEGATA_SITE = CInt(strData)

                    Case MyId.KOZA_CD
                        ' KOZA_CD may be blank and is then stored as "". For an existing record,
                        ' this clears the stored account code.
                        If strData <> "" Then
                            blnFind = False
                            ' Reaching this case means KOZA_CD is mapped, so GetOtherMaster has
                            ' already loaded m_lstKoza.
                            For intI As Integer = 0 To m_lstKoza.Count - 1
                                If m_lstKoza(intI).CD.Trim = strData Then
                                    blnFind = True
                                    Exit For
                                End If
                            Next
                            If blnFind = False Then
                                PO_ErrMsg = "口座コード" & " (" & CStr(index + 1) & "列目) に未登録のコードが指定されています" & "     値 = " & strData
                                Exit Try
                            End If
                        End If
                        PO_Struct.KOZA_CD = strData

                    Case MyId.YAYOI_HJO
                        strData = strData.Replace("'", "’")
                        ' The quote is replaced and the value is cut to 24 before the duplicate
                        ' check. The check therefore sees the value that will be stored.
                        strData = Com06_StrCut(strData, 24, "L", False)

                        ' strReturn is filled by FncCheckYayoiHjo and shown in the dialog as the
                        ' other customer using the value.
                        Dim strReturn As String = ""

                        ' The duplicate check runs only for a non-empty value and only when
                        ' gunyKAIKEI_SOFT equals the member tested. Answering Yes keeps the
                        ' duplicate.
                        If FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Yayoi And strData <> "" Then
                            ' The check receives the row's code. If the code column is mapped
                            ' after this one, CD still holds what Initialize left.
                            rtn = m_clsToksk.FncCheckYayoiHjo(PO_Struct.CD, strData, strReturn, PO_ErrMsg)
                            If rtn = -100 Then
                                ' The dialog is modal and appears during the second pass while the
                                ' transaction is open. Every row with a duplicate asks on its own.
                                If MessageBox.Show(CStr(PI_LineNo) & "行目" & vbCrLf & "弥生補助「" & strData & "」は他の得意先「" & strReturn & "」で既に使用されていますがよろしいですか？" & vbCrLf & vbCrLf & "続行する場合は「はい」をクリックしてください", "マスタインポート", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.No Then
                                    PO_ErrMsg = ""
                                    ' -100 is kept apart from other failures so the caller can
                                    ' tell a user refusal from a data error. The message is
                                    ' cleared so nothing is shown as an error.
                                    CheckDataLine = -100
                                    Exit Try
                                End If
                            ElseIf rtn < ConstCls.RTN_NORMAL Then
                                Exit Try
                            End If
                        End If

                        ' YAYOI_HJO is stored even when the accounting software does not match.
                        ' Only the duplicate check is skipped then.
                        PO_Struct.YAYOI_HJO = strData

                    Case MyId.BUGYO_TORISK
                        strItemNm = "奉行取引先" & " (" & CStr(index + 1) & "列目) "

                        ' Unlike the free-text columns, BUGYO_TORISK rejects full-width characters
                        ' and half-width quotes and does not replace them.
                        If objSJISEncoding.GetByteCount(strData) <> strData.Length Then
                            PO_ErrMsg = strItemNm & "に全角文字が入っています" & "     値 = " & strData
                            Exit Try
                        End If

                        If strData.IndexOf("'") >= 0 Then
                            PO_ErrMsg = strItemNm & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています" & "     値 = " & strData
                            Exit Try
                        End If

                        Dim strReturn As String = ""

                        ' The duplicate check runs only for a non-blank value and only when
                        ' FK01.gunyKAIKEI_SOFT equals Bugyo_i.
                        If FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Bugyo_i And strData <> "" Then
                            rtn = m_clsToksk.FncCheckBugyoTorisk(PO_Struct.CD, strData, strReturn, PO_ErrMsg)
                            If rtn = -100 Then
                                If MessageBox.Show(CStr(PI_LineNo) & "行目" & vbCrLf & "奉行取引先「" & strData & "」は他の得意先「" & strReturn & "」で既に使用されていますがよろしいですか？" & vbCrLf & vbCrLf & "続行する場合は「はい」をクリックしてください", "マスタインポート", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.No Then
                                    PO_ErrMsg = ""
                                    CheckDataLine = -100
                                    Exit Try
                                End If
                            ElseIf rtn < ConstCls.RTN_NORMAL Then
                                Exit Try
                            End If
                        End If


                        ' The duplicate check above sees the uncut value, and the cut to 13 is
                        ' applied after it.
                        strData = Com06_StrCut(strData, 13, "L", False)
                        PO_Struct.BUGYO_TORISK = strData

                    Case MyId.DAIJIN_HJO
                        strItemNm = "大臣補助" & " (" & CStr(index + 1) & "列目) "

                        ' DAIJIN_HJO uses the same full-width and quote rejection as BUGYO_TORISK.
                        If objSJISEncoding.GetByteCount(strData) <> strData.Length Then
                            PO_ErrMsg = strItemNm & "に全角文字が入っています" & "     値 = " & strData
                            Exit Try
                        End If

                        If strData.IndexOf("'") >= 0 Then
                            PO_ErrMsg = strItemNm & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています" & "     値 = " & strData
                            Exit Try
                        End If

                        Dim strReturn As String = ""

                        ' The duplicate check here depends on the Daijin setting. The dialog and
                        ' the -100 result follow the same pattern as the other two.
                        If FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Daijin And strData <> "" Then
                            rtn = m_clsToksk.FncCheckDaijinHjo(PO_Struct.CD, strData, strReturn, PO_ErrMsg)
                            If rtn = -100 Then
                                If MessageBox.Show(CStr(PI_LineNo) & "行目" & vbCrLf & "大臣補助「" & strData & "」は他の得意先「" & strReturn & "」で既に使用されていますがよろしいですか？" & vbCrLf & vbCrLf & "続行する場合は「はい」をクリックしてください", "マスタインポート", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.No Then
                                    PO_ErrMsg = ""
                                    CheckDataLine = -100
                                    Exit Try
                                End If
                            ElseIf rtn < ConstCls.RTN_NORMAL Then
                                Exit Try
                            End If
                        End If

                        ' As above, the cut to 4 comes after the duplicate check.
                        strData = Com06_StrCut(strData, 4, "L", False)
                        PO_Struct.DAIJIN_HJO = strData

                    Case MyId.SOUSAI_SIRSK_CD
                        ' SOUSAI_SIRSK_CD may be blank. A non-blank value must match a trimmed
                        ' supplier code loaded by GetOtherMaster.
                        If strData <> "" Then
                            blnFind = False
                            For intI As Integer = 0 To m_lstSirsk.Count - 1
                                If m_lstSirsk(intI).CD.Trim = strData Then
                                    blnFind = True
                                    Exit For
                                End If
                            Next
                            If blnFind = False Then
                                PO_ErrMsg = "相殺仕入先コード" & " (" & CStr(index + 1) & "列目) に未登録のコードが指定されています" & "     値 = " & strData
                                Exit Try
                            End If
                        End If
                        PO_Struct.SOUSAI_SIRSK_CD = strData

                    Case MyId.IRAININ_NM
                        If strData <> "" Then
                            ' Com06_IsZenginString decides which characters are allowed, and a
                            ' blank value skips the test.
                            If Com06_IsZenginString(strData) = False Then
                                PO_ErrMsg = "振込依頼人名" & " (" & CStr(index + 1) & "列目) に全銀フォーマットで使用できない値が指定されています" & "     値 = " & strData
                                Exit Try
                            End If
                        End If
                        ' The name is stored as given, and no length cut is applied in this case.
                        PO_Struct.IRAININ_NM = strData

                    Case MyId.JIDO_HIKI_YOUHI
                        ' This is a plain string compare, so only exactly "0" or "1" passes and a
                        ' blank cell is rejected.
                        If strData <> "0" And strData <> "1" Then
                            PO_ErrMsg = "FB振替依頼" & " (" & CStr(index + 1) & "列目) に 0,1  以外の値が指定されています"
                            Exit Try
                        End If
                        PO_Struct.JIDO_HIKI_YOUHI = CInt(strData)

                    Case MyId.JIDO_HIKI_KOZA_FL
                        If strData <> "0" And strData <> "1" Then
                            PO_ErrMsg = "引落口座指定" & " (" & CStr(index + 1) & "列目) に 0,1  以外の値が指定されています"
                            Exit Try
                        End If
                        PO_Struct.JIDO_HIKI_KOZA_FL = CInt(strData)

                    Case MyId.JIDO_BANK_CD
                        strItemNm = "引落銀行コード" & " (" & CStr(index + 1) & "列目) "

                        ' The bank code may be blank here. The combined auto-debit check at the
                        ' end decides whether it is required.
                        If strData.Trim <> "" Then
                            ' After the full-width check, byte count equals character count, so
                            ' the test of 4 bytes below means exactly 4 digits.
                            If objSJISEncoding.GetByteCount(strData) <> strData.Length Then
                                PO_ErrMsg = strItemNm & "に全角文字が入っています" & "     値 = " & strData
                                Exit Try
                            End If
                            If Not IsNumeric(strData) Then
                                PO_ErrMsg = strItemNm & "に数字以外が含まれています" & "     値 = " & strData
                                Exit Try
                            End If
                            If objSJISEncoding.GetByteCount(strData) <> 4 Then
                                PO_ErrMsg = "指定された" & strItemNm & "が" & 4 & "桁ではありません" & "     値 = " & strData
                                Exit Try
                            End If
                        End If

                        ' A blank bank code is stored as "". It is demanded later only when
                        ' JIDO_HIKI_YOUHI is 1 and JIDO_HIKI_KOZA_FL is not 0.
                        PO_Struct.JIDO_BANK_CD = strData

                    Case MyId.JIDO_BANK_NM
                        If strData <> "" Then
                            If Com06_IsZenginString(strData) = False Then
                                PO_ErrMsg = "引落銀行名" & " (" & CStr(index + 1) & "列目) に全銀フォーマットで使用できない値が指定されています" & "     値 = " & strData
                                Exit Try
                            Else
                                ' The Zengin test sees the full value, and only then is it cut to
                                ' 15.
                                strData = Com06_StrCut(strData, 15, "L", False)
                            End If
                        End If
                        PO_Struct.JIDO_BANK_NM = strData

                    Case MyId.JIDO_SITEN_CD
                        strItemNm = "引落支店コード" & " (" & CStr(index + 1) & "列目) "

                        If strData.Trim <> "" Then
                            ' The branch code uses the same three-step test as the bank code:
                            ' full-width, numeric, then byte count.
                            If objSJISEncoding.GetByteCount(strData) <> strData.Length Then
                                PO_ErrMsg = strItemNm & "に全角文字が入っています" & "     値 = " & strData
                                Exit Try
                            End If
                            If Not IsNumeric(strData) Then
                                PO_ErrMsg = strItemNm & "に数字以外が含まれています" & "     値 = " & strData
                                Exit Try
                            End If
                            ' As with the bank code, this means exactly 3 half-width digits.
                            If objSJISEncoding.GetByteCount(strData) <> 3 Then
                                PO_ErrMsg = "指定された" & strItemNm & "が" & 3 & "桁ではありません" & "     値 = " & strData
                                Exit Try
                            End If
                        End If
                        PO_Struct.JIDO_SITEN_CD = strData

                    Case MyId.JIDO_SITEN_NM
                        If strData <> "" Then
                            If Com06_IsZenginString(strData) = False Then
                                PO_ErrMsg = "引落支店名" & " (" & CStr(index + 1) & "列目) に全銀フォーマットで使用できない値が指定されています" & "     値 = " & strData
                                Exit Try
                            Else
                                strData = Com06_StrCut(strData, 15, "L", False)
                            End If
                        End If
                        PO_Struct.JIDO_SITEN_NM = strData

                    Case MyId.JIDO_KOZA_SYU
                        If strData.Trim <> "" Then
                            ' A non-blank account type must be one of the two enum texts.
                            If strData <> CStr(FKDef.genmKozaSyu.Toza) And strData <> CStr(FKDef.genmKozaSyu.Futu) Then
                                PO_ErrMsg = "引落口座種別" & " (" & CStr(index + 1) & "列目) に " & CStr(FKDef.genmKozaSyu.Toza) & "," & CStr(FKDef.genmKozaSyu.Futu) & " 以外の値が指定されています"
                                Exit Try
                            End If
                        End If
                        ' A blank cell leaves JIDO_KOZA_SYU at the value from Initialize or from
                        ' the stored record, unlike most columns, where blank overwrites.
                        If strData.Trim <> "" Then PO_Struct.JIDO_KOZA_SYU = CInt(strData)

                    Case MyId.JIDO_KOZA_NO
                        ' The account number may be blank, and the auto-debit block at the end
                        ' decides whether it is required.
                        If strData.Trim <> "" Then
                            strItemNm = "引落口座番号" & " (" & CStr(index + 1) & "列目) "

                            If objSJISEncoding.GetByteCount(strData) <> strData.Length Then
                                PO_ErrMsg = strItemNm & "に全角文字が入っています" & "     値 = " & strData
                                Exit Try
                            End If
                            If Not IsNumeric(strData) Then
                                PO_ErrMsg = strItemNm & "に数字以外が含まれています" & "     値 = " & strData
                                Exit Try
                            End If
                            ' As with the bank code, this means exactly 7 half-width digits.
                            If objSJISEncoding.GetByteCount(strData) <> 7 Then
                                PO_ErrMsg = "指定された" & strItemNm & "が" & 7 & "桁ではありません" & "     値 = " & strData
                                Exit Try
                            End If
                        End If
                        PO_Struct.JIDO_KOZA_NO = strData

                    Case MyId.JIDO_MEIGI
                        If strData <> "" Then
                            If Com06_IsZenginString(strData) = False Then
                                PO_ErrMsg = "引落口座名義" & " (" & CStr(index + 1) & "列目) に全銀フォーマットで使用できない値が指定されています" & "     値 = " & strData
                                Exit Try
                            Else
                                ' The Zengin test sees the full value, which is then cut to 30 for
                                ' storage.
                                strData = Com06_StrCut(strData, 30, "L", False)
                            End If
                        End If
                        PO_Struct.JIDO_MEIGI = strData

                    Case MyId.YSN_T_DAY
                        If strData <> "" Then
                            ' Com06_CheckYmd decides whether the date is valid. The tooltip asks
                            ' for yyyymmdd.
                            If Com06_CheckYmd(strData) <> ConstCls.RTN_NORMAL Then
                                PO_ErrMsg = "与信常備終了日" & " (" & CStr(index + 1) & "列目) が正しい日付ではありません" & "     値 = " & strData
                                Exit Try
                            End If
                        End If
                        ' The date is stored as the string from the file, and a blank value is
                        ' allowed and stored as "".
                        PO_Struct.YSN_T_DAY = strData

                    Case MyId.YSN_T_GAK
                        strItemNm = "予信常備限度額" & " (" & CStr(index + 1) & "列目) "

                        ' A blank YSN_T_GAK fails IsNumeric, so this column cannot be blank when
                        ' mapped.
                        If Not IsNumeric(strData) Then
                            PO_ErrMsg = strItemNm & "が数値ではありません" & "     値 = " & strData
                            Exit Try
                        End If

                        ' CDec keeps any fractional part. For example, "100.5" passes and is
                        ' stored as 100.5.
                        If CDec(strData) < 0 Or CDec(strData) > 999999999999 Then
                            PO_ErrMsg = strItemNm & "が範囲外です(指定可能範囲 0～" & 999999999999 & ")" & "     値 = " & strData
                            Exit Try
                        End If

                        PO_Struct.YSN_T_GAK = CDec(strData)

                    Case MyId.YSN_R_DAY
                        If strData <> "" Then
                            If Com06_CheckYmd(strData) <> ConstCls.RTN_NORMAL Then
                                PO_ErrMsg = "与信臨時終了日" & " (" & CStr(index + 1) & "列目) が正しい日付ではありません" & "     値 = " & strData
                                Exit Try
                            End If
                        End If
                        ' YSN_R_DAY follows the same rules as YSN_T_DAY: blank allowed, otherwise
                        ' Com06_CheckYmd must accept it.
                        PO_Struct.YSN_R_DAY = strData

                    Case MyId.YSN_R_GAK
                        strItemNm = "予信臨時限度額" & " (" & CStr(index + 1) & "列目) "

                        If Not IsNumeric(strData) Then
                            PO_ErrMsg = strItemNm & "が数値ではありません" & "     値 = " & strData
                            Exit Try
                        End If
                        ' The temporary limit has the same 0 to 999999999999 range as the standing
                        ' limit.
                        If CDec(strData) < 0 Or CDec(strData) > 999999999999 Then
                            PO_ErrMsg = strItemNm & "が範囲外です(指定可能範囲 0～" & 999999999999 & ")" & "     値 = " & strData
                            Exit Try
                        End If
                        PO_Struct.YSN_R_GAK = CDec(strData)

                    Case MyId.HOSYO_SEIQ_FL
                        ' Three values are accepted for HOSYO_SEIQ_FL, and a blank cell is
                        ' rejected.
                        If strData <> CStr(FKDef.genmHosyoSeqFl.Situgen) And strData <> CStr(FKDef.genmHosyoSeqFl.Nyusyu) And strData <> CStr(FKDef.genmHosyoSeqFl.Mukou) Then
                            PO_ErrMsg = "保証請求区分 (" & CStr(index + 1) & "列目) に " & CStr(FKDef.genmHosyoSeqFl.Situgen) & "," & CStr(FKDef.genmHosyoSeqFl.Nyusyu) & "," & CStr(FKDef.genmHosyoSeqFl.Mukou) & " 以外の値が指定されています" & "     値 = " & strData
                            Exit Try
                        End If
                        PO_Struct.HOSYO_SEIQ_FL = CInt(strData)

                    Case MyId.HOSYO_NISSU
                        strItemNm = "保証日数 (" & CStr(index + 1) & "列目)  "

                        ' A blank HOSYO_NISSU fails IsNumeric, so a mapped column cannot clear the
                        ' days back to the default of 0.
                        If Not IsNumeric(strData) Then
                            PO_ErrMsg = strItemNm & "が数値ではありません" & "     値 = " & strData
                            Exit Try
                        End If
                        ' The range is tested on the decimal value, then CInt rounds. For example,
                        ' "98.6" passes and is stored as 99, and "99.5" is rejected.
                        If CDec(strData) < 0 Or CDec(strData) > 99 Then
                            PO_ErrMsg = strItemNm & "が範囲外(0～" & 99 & ")です" & "     値 = " & strData
                            Exit Try
                        End If
                        PO_Struct.HOSYO_NISSU = CInt(strData)

                    Case MyId.TKA_SYURUI
                        ' TKA_SYURUI accepts six values, including Uriage_Genkatanka. The RENT and
                        ' KIHON types accept only the first five.
                        If strData <> CStr(FKDef.genmTokskTkaSyurui.Normal) And strData <> CStr(FKDef.genmTokskTkaSyurui.Uriage_Tanka_1) And _
                            strData <> CStr(FKDef.genmTokskTkaSyurui.Uriage_Tanka_2) And strData <> CStr(FKDef.genmTokskTkaSyurui.Uriage_Tanka_3) And _
                            strData <> CStr(FKDef.genmTokskTkaSyurui.Uriage_Tanka_4) And strData <> CStr(FKDef.genmTokskTkaSyurui.Uriage_Genkatanka) Then
                            PO_ErrMsg = "販売単価種類 (" & CStr(index + 1) & "列目) に " & CStr(FKDef.genmTokskTkaSyurui.Normal) & "," & CStr(FKDef.genmTokskTkaSyurui.Uriage_Tanka_1) & "," & CStr(FKDef.genmTokskTkaSyurui.Uriage_Tanka_2) & "," & CStr(FKDef.genmTokskTkaSyurui.Uriage_Tanka_3) & "," & CStr(FKDef.genmTokskTkaSyurui.Uriage_Tanka_4) & "," & CStr(FKDef.genmTokskTkaSyurui.Uriage_Genkatanka) & " 以外の値が指定されています" & "     値 = " & strData
                            Exit Try
                        End If
                        PO_Struct.TKA_SYURUI = CInt(strData)

                    Case MyId.TKA_KAKE_RATE
                        strItemNm = "販売単価掛率 (" & CStr(index + 1) & "列目) "

                        If Not IsNumeric(strData) Then
                            PO_ErrMsg = strItemNm & "が数値ではありません" & "     値 = " & strData
                            Exit Try
                        End If
                        ' CInt rounds before the test. For example, "255.5" becomes 256 and is
                        ' rejected, and "-0.4" becomes 0 and is accepted.
                        If CInt(strData) < 0 Or CInt(strData) > 255 Then
                            PO_ErrMsg = strItemNm & "が範囲外です(指定可能範囲 0～255)" & "     値 = " & strData
                            Exit Try
                        End If
                        ' The stored rate is the rounded integer that passed the range test.
                        PO_Struct.TKA_KAKE_RATE = CInt(strData)

                    Case MyId.TKA_SYURUI_RENT
                        If strData <> CStr(FKDef.genmTokskTkaSyurui.Normal) And strData <> CStr(FKDef.genmTokskTkaSyurui.Uriage_Tanka_1) And _
                            strData <> CStr(FKDef.genmTokskTkaSyurui.Uriage_Tanka_2) And strData <> CStr(FKDef.genmTokskTkaSyurui.Uriage_Tanka_3) And _
                            strData <> CStr(FKDef.genmTokskTkaSyurui.Uriage_Tanka_4) Then
                            PO_ErrMsg = "ﾚﾝﾀﾙ単価種類 (" & CStr(index + 1) & "列目) に " & CStr(FKDef.genmTokskTkaSyurui.Normal) & "," & CStr(FKDef.genmTokskTkaSyurui.Uriage_Tanka_1) & "," & CStr(FKDef.genmTokskTkaSyurui.Uriage_Tanka_2) & "," & CStr(FKDef.genmTokskTkaSyurui.Uriage_Tanka_3) & "," & CStr(FKDef.genmTokskTkaSyurui.Uriage_Tanka_4) & " 以外の値が指定されています" & "     値 = " & strData
                            Exit Try
                        End If
                        PO_Struct.TKA_SYURUI_RENT = CInt(strData)

                    Case MyId.TKA_KAKE_RATE_RENT
                        strItemNm = "ﾚﾝﾀﾙ単価掛率" & " (" & CStr(index + 1) & "列目) "

                        If Not IsNumeric(strData) Then
                            PO_ErrMsg = strItemNm & "が数値ではありません" & "     値 = " & strData
                            Exit Try
                        End If

                        ' The same rounding applies as for TKA_KAKE_RATE. For example, "255.4"
                        ' becomes 255 and passes.
                        If CInt(strData) < 0 Or CInt(strData) > 255 Then
                            PO_ErrMsg = strItemNm & "が範囲外です(指定可能範囲 0～255)" & "     値 = " & strData
                            Exit Try
                        End If
                        PO_Struct.TKA_KAKE_RATE_RENT = CInt(strData)

                    Case MyId.TKA_SYURUI_KIHON
                        If strData <> CStr(FKDef.genmTokskTkaSyurui.Normal) And strData <> CStr(FKDef.genmTokskTkaSyurui.Uriage_Tanka_1) And _
                            strData <> CStr(FKDef.genmTokskTkaSyurui.Uriage_Tanka_2) And strData <> CStr(FKDef.genmTokskTkaSyurui.Uriage_Tanka_3) And _
                            strData <> CStr(FKDef.genmTokskTkaSyurui.Uriage_Tanka_4) Then
                            PO_ErrMsg = "基本料単価種類 (" & CStr(index + 1) & "列目) に " & CStr(FKDef.genmTokskTkaSyurui.Normal) & "," & CStr(FKDef.genmTokskTkaSyurui.Uriage_Tanka_1) & "," & CStr(FKDef.genmTokskTkaSyurui.Uriage_Tanka_2) & "," & CStr(FKDef.genmTokskTkaSyurui.Uriage_Tanka_3) & "," & CStr(FKDef.genmTokskTkaSyurui.Uriage_Tanka_4) & " 以外の値が指定されています" & "     値 = " & strData
                            Exit Try
                        End If
                        PO_Struct.TKA_SYURUI_KIHON = CInt(strData)

                    Case MyId.TKA_KAKE_RATE_KIHON
                        strItemNm = "基本料単価掛率" & " (" & CStr(index + 1) & "列目) "

                        If Not IsNumeric(strData) Then
                            PO_ErrMsg = strItemNm & "が数値ではありません" & "     値 = " & strData
                            Exit Try
                        End If

                        ' The basic-fee rate uses the same 0 to 255 test after CInt rounding.
                        If CInt(strData) < 0 Or CInt(strData) > 255 Then
                            PO_ErrMsg = strItemNm & "が範囲外です(指定可能範囲 0～255)" & "     値 = " & strData
                            Exit Try
                        End If
                        PO_Struct.TKA_KAKE_RATE_KIHON = CInt(strData)

                    Case MyId.NHN_PRN_FL
                        ' The four print-type columns each accept only the None or Normal text of
                        ' their own enum.
                        If strData <> CStr(FKDef.genmNhnPrnFl.None) And strData <> CStr(FKDef.genmNhnPrnFl.Normal) Then
                            PO_ErrMsg = "納品書種類 (" & CStr(index + 1) & "列目) に " & CStr(FKDef.genmNhnPrnFl.None) & "," & CStr(FKDef.genmNhnPrnFl.Normal) & " 以外の値が指定されています" & "     値 = " & strData
                            Exit Try
                        End If
                        PO_Struct.NHN_PRN_FL = CInt(strData)

                    Case MyId.NHNSEQ_PRN_FL
                        If strData <> CStr(FKDef.genmNhnSeqPrnFl.None) And strData <> CStr(FKDef.genmNhnSeqPrnFl.Normal) Then
                            PO_ErrMsg = "納品請求書種類 (" & CStr(index + 1) & "列目) に " & CStr(FKDef.genmNhnSeqPrnFl.None) & "," & CStr(FKDef.genmNhnSeqPrnFl.Normal) & " 以外の値が指定されています" & "     値 = " & strData
                            Exit Try
                        End If
                        PO_Struct.NHNSEQ_PRN_FL = CInt(strData)

                    Case MyId.HIKITORI_PRN_FL
                        If strData <> CStr(FKDef.genmHikitoriPrnFl.None) And strData <> CStr(FKDef.genmHikitoriPrnFl.Normal) Then
                            PO_ErrMsg = "引取書種類 (" & CStr(index + 1) & "列目) に " & CStr(FKDef.genmHikitoriPrnFl.None) & "," & CStr(FKDef.genmHikitoriPrnFl.Normal) & " 以外の値が指定されています" & "     値 = " & strData
                            Exit Try
                        End If
                        PO_Struct.HIKITORI_PRN_FL = CInt(strData)

                    Case MyId.KENSYU_PRN_FL
                        If strData <> CStr(FKDef.genmKensyuPrnFl.None) And strData <> CStr(FKDef.genmKensyuPrnFl.Normal) Then
                            PO_ErrMsg = "検収報告書種類 (" & CStr(index + 1) & "列目) に " & CStr(FKDef.genmKensyuPrnFl.None) & "," & CStr(FKDef.genmKensyuPrnFl.Normal) & " 以外の値が指定されています" & "     値 = " & strData
                            Exit Try
                        End If
                        PO_Struct.KENSYU_PRN_FL = CInt(strData)

                    Case MyId.TOKSK_BNR_CD
                        strItemNm = "得意先分類コード" & " (" & CStr(index + 1) & "列目 ) "

                        ' TOKSK_BNR_CD may be blank and is then stored as "". A non-blank value
                        ' must match a trimmed category code.
                        If strData <> "" Then
                            blnFind = False
                            For intI As Integer = 0 To m_lstTokskBnr.Count - 1
                                If m_lstTokskBnr(intI).CD.Trim = strData Then
                                    blnFind = True
                                    Exit For
                                End If
                            Next
                            If blnFind = False Then
                                PO_ErrMsg = strItemNm & "に未登録のコードが指定されています" & "     値 = " & strData
                                Exit Try
                            End If
                        End If
                        PO_Struct.TOKSK_BNR_CD = strData

                    Case MyId.TOKSK_KBN1
                        strItemNm = "得意先区分１" & "  (" & CStr(index + 1) & "列目 ) "

                        ' Each of the five classification columns rejects full-width characters
                        ' and half-width quotes, then cuts the value to a length of 1.
                        If objSJISEncoding.GetByteCount(strData) <> strData.Length Then
                            PO_ErrMsg = strItemNm & "に全角文字が入っています" & "     値 = " & strData
                            Exit Try
                        End If

                        If strData.IndexOf("'") >= 0 Then
                            PO_ErrMsg = strItemNm & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています" & "     値 = " & strData
                            Exit Try
                        End If

                        strData = Com06_StrCut(strData, 1, "L", False)
                        PO_Struct.TOKSK_KBN1 = strData

                    Case MyId.TOKSK_KBN2
                        strItemNm = "得意先区分２" & "  (" & CStr(index + 1) & "列目 ) "

                        If objSJISEncoding.GetByteCount(strData) <> strData.Length Then
                            PO_ErrMsg = strItemNm & "に全角文字が入っています" & "     値 = " & strData
                            Exit Try
                        End If

                        If strData.IndexOf("'") >= 0 Then
                            PO_ErrMsg = strItemNm & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています" & "     値 = " & strData
                            Exit Try
                        End If

                        strData = Com06_StrCut(strData, 1, "L", False)
                        PO_Struct.TOKSK_KBN2 = strData


                    Case MyId.TOKSK_KBN3
                        strItemNm = "得意先区分３" & "  (" & CStr(index + 1) & "列目 ) "

                        If objSJISEncoding.GetByteCount(strData) <> strData.Length Then
                            PO_ErrMsg = strItemNm & "に全角文字が入っています" & "     値 = " & strData
                            Exit Try
                        End If

                        If strData.IndexOf("'") >= 0 Then
                            PO_ErrMsg = strItemNm & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています" & "     値 = " & strData
                            Exit Try
                        End If

                        strData = Com06_StrCut(strData, 1, "L", False)
                        PO_Struct.TOKSK_KBN3 = strData


                    Case MyId.TOKSK_KBN4
                        strItemNm = "得意先区分４" & "  (" & CStr(index + 1) & "列目 ) "

                        If objSJISEncoding.GetByteCount(strData) <> strData.Length Then
                            PO_ErrMsg = strItemNm & "に全角文字が入っています" & "     値 = " & strData
                            Exit Try
                        End If

                        If strData.IndexOf("'") >= 0 Then
                            PO_ErrMsg = strItemNm & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています" & "     値 = " & strData
                            Exit Try
                        End If

                        strData = Com06_StrCut(strData, 1, "L", False)
                        PO_Struct.TOKSK_KBN4 = strData


                    Case MyId.TOKSK_KBN5
                        strItemNm = "得意先区分５" & "  (" & CStr(index + 1) & "列目 ) "

                        If objSJISEncoding.GetByteCount(strData) <> strData.Length Then
                            PO_ErrMsg = strItemNm & "に全角文字が入っています" & "     値 = " & strData
                            Exit Try
                        End If

                        If strData.IndexOf("'") >= 0 Then
                            PO_ErrMsg = strItemNm & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています" & "     値 = " & strData
                            Exit Try
                        End If

                        strData = Com06_StrCut(strData, 1, "L", False)
                        PO_Struct.TOKSK_KBN5 = strData

                    Case MyId.BIKOU
                        ' The three note columns replace quotes and cut to 40, and a blank cell
                        ' clears any stored note.
                        strData = strData.Replace("'", "’")
                        strData = Com06_StrCut(strData, 40, "L", False)
                        PO_Struct.BIKOU = strData

                    Case MyId.BIKOU2
                        strData = strData.Replace("'", "’")
                        strData = Com06_StrCut(strData, 40, "L", False)
                        PO_Struct.BIKOU2 = strData

                    Case MyId.BIKOU3
                        strData = strData.Replace("'", "’")
                        strData = Com06_StrCut(strData, 40, "L", False)
                        PO_Struct.BIKOU3 = strData

                    Case MyId.SIYO_KBN
                        ' Three SIYO_KBN values are accepted, and a blank cell is rejected.
                        If strData <> CStr(FKDef.genmSiyoKbn.Siyou_Siyousi) And strData <> CStr(FKDef.genmSiyoKbn.Siyou_SiyouSaki) And strData <> CStr(FKDef.genmSiyoKbn.Siyousi) Then
                            PO_ErrMsg = "使用区分 (" & CStr(index + 1) & "列目) に " & CStr(FKDef.genmSiyoKbn.Siyou_Siyousi) & "," & CStr(FKDef.genmSiyoKbn.Siyou_SiyouSaki) & "," & CStr(FKDef.genmSiyoKbn.Siyousi) & " 以外の値が指定されています"
                            Exit Try
                        End If

                        PO_Struct.SIYO_KBN = CInt(strData)

                    Case Else
                        PO_ErrMsg = "指定された項目IDが見つかりません"
                        Exit Try

                End Select

            Next

            '自社／請求先コード設定（得意先の親子区分）
            If PO_Struct.CD.Trim = PO_Struct.SEQSK_CD.Trim Then
                ' For an existing record whose row has no SEQSK_CD column, SEQSK_CD comes from the
                ' stored record, so the stored parent link decides Oya or Ko.
                PO_Struct.OYA_FL = FKDef.genmOyaFl.Oya
            Else
                PO_Struct.OYA_FL = FKDef.genmOyaFl.Ko
            End If

            '反転チェック
            If PO_Struct.TAX_PROC_FL <> FKDef.genmTaxProcFl.Seikyu Then
                ' This check turns TAX_GENBA_BETU off whenever TAX_PROC_FL is not Seikyu. It
                ' covers stored values and column orders that the per-column test cannot see, and
                ' unlike that test it raises no error.
                If PO_Struct.TAX_GENBA_BETU = FKDef.genmTaxGenbaBetu.chkOn Then
                    PO_Struct.TAX_GENBA_BETU = FKDef.genmTaxGenbaBetu.chkOff
                End If
            End If

            '自動引落のチェック
            If PO_Struct.JIDO_HIKI_YOUHI = 1 Then
                ' JIDO_HIKI_KOZA_FL 0 means the customer's trading account is used. Any other
                ' value means the bank fields of this record are used.
                If PO_Struct.JIDO_HIKI_KOZA_FL = 0 Then
                    ' KOZA_CD may come from the stored record and not from the file, so this can
                    ' pass even when the KOZA_CD column is absent.
                    If PO_Struct.KOZA_CD.Trim = "" Then
                        PO_ErrMsg = "振替依頼をする、かつ、引落口座に取引口座を使用する場合は取引口座の設定が必要です"
                        Exit Try
                    End If
                Else
                    ' All six bank fields must be non-blank after trimming, whether they came from
                    ' the file or from the stored record.
                    If PO_Struct.JIDO_BANK_CD.Trim = "" OrElse PO_Struct.JIDO_BANK_NM.Trim = "" OrElse PO_Struct.JIDO_SITEN_CD.Trim = "" _
                        OrElse PO_Struct.JIDO_SITEN_NM.Trim = "" OrElse PO_Struct.JIDO_KOZA_NO.Trim = "" OrElse PO_Struct.JIDO_MEIGI.Trim = "" Then
                        PO_ErrMsg = "振替依頼をする、かつ、得意先で口座情報を指定する場合は引落銀行コードから引落口座名義まで指定が必要です"
                        Exit Try
                    End If


                    ' These lengths are checked again here because the bank fields may come from
                    ' the stored record and not from the file. The per-column checks above run
                    ' only for columns that are present.
                    If PO_Struct.JIDO_BANK_CD.Trim.Length <> 4 Then
                        PO_ErrMsg = "引落口座の銀行ｺｰﾄﾞは" & 4 & "桁を指定してください"
                        Exit Try
                    End If

                    If PO_Struct.JIDO_SITEN_CD.Trim.Length <> 3 Then
                        PO_ErrMsg = "引落口座の支店ｺｰﾄﾞは" & 3 & "桁を指定してください"
                        Exit Try
                    End If

                    If PO_Struct.JIDO_KOZA_NO.Trim.Length <> 7 Then
                        PO_ErrMsg = "引落口座の口座番号は" & 7 & "桁を指定してください"
                        Exit Try
                    End If
                End If

                Dim wkSimeType As Integer = 0
                ' wkKaisyuCd is reset at the top of each slot, so a skipped slot cannot pass on
                ' the previous code.
                Dim wkKaisyuCd As String = ""

                ' Each collection method that is in use for this customer is checked. KAISYU_CD1
                ' is checked when SIME_YMD1 is not 0, CHUKET when CHUKET_MD is set, HONKET when
                ' HONKET_MD is set, and TUDO when SIME_TYPE is Tudo. Slots 1 and 2 are always
                ' skipped.
                For intI As Integer = 0 To 5
                    wkKaisyuCd = ""
                    Select Case intI
                        Case 0
                            ' SIME_YMD1 may come from the file, the stored record or Initialize. A
                            ' value of 0 skips the KAISYU_CD1 slot.
                            If PO_Struct.SIME_YMD1 <> 0 Then
                                strItemNm = "KAISYU_CD1"
                                wkKaisyuCd = PO_Struct.KAISYU_CD1.Trim
                            Else
                                Continue For
                            End If
                        Case 1 '3ヶ月定額制の場合は未使用
                            Continue For
                        Case 2 '3ヶ月定額制の場合は未使用
                            Continue For
                        Case 3
                            If PO_Struct.CHUKET_MD.Trim <> "" Then
                                strItemNm = "CHUKET_KAISYU_CD"
                                wkKaisyuCd = PO_Struct.CHUKET_KAISYU_CD.Trim
                            Else
                                Continue For
                            End If
                        Case 4
                            If PO_Struct.HONKET_MD.Trim <> "" Then
                                strItemNm = "HONKET_KAISYU_CD"
                                wkKaisyuCd = PO_Struct.HONKET_KAISYU_CD.Trim
                            Else
                                Continue For
                            End If
                        Case 5
                            If PO_Struct.SIME_TYPE = FKDef.genmSimeType.Tudo Then
                                strItemNm = "KAISYU_CD_TUDO"
                                wkKaisyuCd = PO_Struct.KAISYU_CD_TUDO.Trim
                            Else
                                Continue For
                            End If
                    End Select

                    Dim lstKaisyu As New List(Of CLS_M23_Kaisyu.gtypKaisyu)
                    ' The code is looked up again for each slot, with one list entry per row of
                    ' that code. The list is local so the cached m_lstKaisyu is not touched.
                    rtn = m_clsKaisyu.GetKaisyu(lstKaisyu, "", wkKaisyuCd, 0D)
                    ' Any result other than RTN_NORMAL fails the row, including the result for a
                    ' code with no rows. The message names the code.
                    If rtn <> ConstCls.RTN_NORMAL Then
                        PO_ErrMsg = "回収方法マスタのチェックに失敗しました。（回収方法ｺｰﾄﾞ＝" & wkKaisyuCd & ")"
                        Exit Try
                    End If
                    ' A code with more than one row is refused for auto debit. Only a single row
                    ' whose KAISYU_SYU_FL_1 is Koufuri is accepted.
                    If lstKaisyu.Count > 1 Then
                        PO_ErrMsg = "自動引落をする得意先の場合、回収方法コードには回収方法が１行のみのコードを指定してください"
                        Exit Try
                    End If

                    ' If GetKaisyu reported success with an empty list, reading the first entry
                    ' would throw, and the Catch block would return the exception text.
                    If lstKaisyu(0).KAISYU_SYU_FL_1 <> FKDef.genmKaisyuSyuFl.Koufuri Then
                        PO_ErrMsg = "自動引落をする得意先の場合、回収種別が「口振」の回収方法コードを指定してください"
                        Exit Try
                    End If
                Next
            End If

            ' TRK_YMD is written only for an add. An update keeps the registration date loaded by
            ' GetOneToksk, and only MNT_YMD and INPMAN change.
            If m_existMyRec = True Then
                ' If no column maps to TOKSK_CD, m_existMyRec keeps its value from the previous
                ' row or the previous import.
                PO_Struct.MNT_YMD = gcnnMain.GetSvrTime(False)
                PO_Struct.INPMAN = FK01.gstrInpMan
                ' Upd makes Kousin call FncUpdate for this row.
                PO_Struct.KousinSiji = MstDef.defKousin.Upd
            Else
                PO_Struct.MNT_YMD = gcnnMain.GetSvrTime(False)
                PO_Struct.TRK_YMD = gcnnMain.GetSvrTime(False)
                PO_Struct.INPMAN = FK01.gstrInpMan
                ' Add makes Kousin call FncInsert, and both timestamps are set only for a new
                ' record.
                PO_Struct.KousinSiji = MstDef.defKousin.Add
            End If

            ' Success is reached only after every mapped column and the combined auto-debit rules
            ' have passed.
            CheckDataLine = ConstCls.RTN_NORMAL


        Catch ex As Exception

            ' The exception text is returned with this method's type and name. Import_Toksk then
            ' puts the line number in front.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetMethod.Name

        End Try

    End Function

    '========================================================
    ' 機能      : 得意先データの追加・更新
    ' 返り値    : 0=正常、0>エラー
    ' 機能説明  : 更新指示に従い、得意先マスタへ追加または更新する
    ' 引数　　　: PI_Struct  :項目値セットStruct
    '             PO_ErrMsg  :エラーメッセージ返し
    ' 備考      : 
    '========================================================
    Private Function Kousin(ByRef PI_Struct As CLS_M32_Toksk.gtypToksk, ByRef PO_ErrMsg As String) As Integer

        ' The result stays -255 unless the insert or update returns a non-negative value.
        Kousin = -255

        Try

            PO_ErrMsg = ""

            ' KousinSiji was set by CheckDataLine from m_existMyRec.
            If PI_Struct.KousinSiji = MstDef.defKousin.Add Then
                ' A negative result from FncInsert ends the write, and its message goes back to
                ' Import_Toksk, which puts the code in front.
                If m_clsToksk.FncInsert(PI_Struct, False, PO_ErrMsg) < 0 Then
                    Exit Try
                End If
                ' The counters go up before the commit and are reset only at the start of
                ' Import_Toksk. After a failed import they still count the rows written before the
                ' failure.
                m_insCnt += 1
            Else
                ' An update writes the merged struct: the stored record overlaid with the columns
                ' given in the file.
                If m_clsToksk.FncUpdate(PI_Struct, False, PO_ErrMsg) < 0 Then
                    Exit Try
                End If
                m_updCnt += 1
            End If

            ' Success here means only that this record was written. Nothing is committed until
            ' Import_Toksk calls Commit.
            Kousin = ConstCls.RTN_NORMAL


        Catch ex As Exception

            ' Exceptions from the write are turned into a message, and Import_Toksk then rolls
            ' back the whole import.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetMethod.Name

        End Try

    End Function

    '取込み対象ﾘｽﾄに項目をセット
    Public Function SetListTokskItem(ByRef PO_ListView As ListView, ByRef PO_ErrMsg As String) As Integer

        ' The result stays -255 unless the loop over every MyId finishes.
        SetListTokskItem = -255

        Try

            PO_ErrMsg = ""

            ' A missing target is reported as a system error and not thrown.
            If PO_ListView Is Nothing Then
                ' The check comes before Items.Clear, so a missing list is reported and not
                ' dereferenced.
                PO_ErrMsg = "システムエラーです。インポート項目の設定先がNothingです"
                Exit Try
            End If

            ' The list is rebuilt from scratch on every call.
            PO_ListView.Items.Clear()

            ' listItm is reused as a variable, but a new ListViewItem is created on every loop
            ' turn.
            Dim listItm As ListViewItem

            ' TOKSK_CD (0) has no case and falls through to Case Else, so it is never added to the
            ' list.
            For intI As Integer = 0 To MyId.ListEnd - 1

                ' An item built for a case that ends in Continue For is simply discarded.
                listItm = New System.Windows.Forms.ListViewItem

                ' The loop value is compared with MyId members directly, so the order of the enum
                ' decides the order of the list.
                Select Case intI
                    Case MyId.TOKSK_NM1
                        listItm.Text = "名称１"
                        ' ToolTipText starts empty, so every tooltip begins with a line break
                        ' before its first hint.
                        listItm.ToolTipText &= vbCrLf & 100 & " ﾊﾞｲﾄまで"

                    Case MyId.TOKSK_NM2
                        listItm.Text = "名称２"
                        listItm.ToolTipText &= vbCrLf & 100 & " ﾊﾞｲﾄまで"

                    Case MyId.KEISYO_NM
                        listItm.Text = "敬称"
                        listItm.ToolTipText &= vbCrLf & 4 & " ﾊﾞｲﾄまで"

                    Case MyId.TOKSK_RM
                        listItm.Text = "略名"
                        listItm.ToolTipText &= vbCrLf & 20 & " ﾊﾞｲﾄまで"

                    Case MyId.POST_NO
                        listItm.Text = "郵便番号"
                        listItm.ToolTipText &= vbCrLf & 8 & " ﾊﾞｲﾄまで"

                    Case MyId.ADR1
                        listItm.Text = "住所１"
                        listItm.ToolTipText &= vbCrLf & 100 & " ﾊﾞｲﾄまで"

                    Case MyId.ADR2
                        listItm.Text = "住所２"
                        listItm.ToolTipText &= vbCrLf & 100 & " ﾊﾞｲﾄまで"

                    Case MyId.TELNO
                        listItm.Text = "電話番号"
                        listItm.ToolTipText &= vbCrLf & 15 & " ﾊﾞｲﾄまで"

                    Case MyId.FAXNO
                        listItm.Text = "ＦＡＸ番号"
                        listItm.ToolTipText &= vbCrLf & 15 & " ﾊﾞｲﾄまで"

                    Case MyId.MAIL
                        listItm.Text = "メールアドレス"
                        listItm.ToolTipText &= vbCrLf & 50 & " ﾊﾞｲﾄまで"

                    Case MyId.URL
                        listItm.Text = "URL"
                        listItm.ToolTipText &= vbCrLf & 50 & " ﾊﾞｲﾄまで"

                    Case MyId.TOKSK_KM
                        listItm.Text = "カナ名"
                        listItm.ToolTipText &= vbCrLf & 100 & " ﾊﾞｲﾄまで"

                    Case MyId.GOTANTOU
                        listItm.Text = "先方担当者"
                        listItm.ToolTipText &= vbCrLf & 20 & " ﾊﾞｲﾄまで"

                    Case MyId.EIG_TNT_CD
                        listItm.Text = "営業担当コード"
                        ' Code columns show where the code must already be registered, not a byte
                        ' limit.
                        listItm.ToolTipText &= vbCrLf & "担当者マスタに登録済みのコードを指定"

                    Case MyId.JIGYOU_CD
                        listItm.Text = "事業所コード"
                        listItm.ToolTipText &= vbCrLf & "事業所マスタに登録済みのコードを指定"

                    Case MyId.SEQSK_CD
                        listItm.Text = "請求先コード"
                        ' The tooltip matches the SEQSK_CD check: the row's own code, or a code
                        ' found through FK02_Search_Seqsk or in the first pass.
                        listItm.ToolTipText &= vbCrLf & "自得意先コードまたは登録済みの請求先コードを指定"

                    Case MyId.NYUKIN_GRP_KBN
                        listItm.Text = "入金グループ"
                        listItm.ToolTipText &= vbCrLf & 10 & " ﾊﾞｲﾄまで"

                    Case MyId.SIME_TYPE
                        listItm.Text = "締切形式"
                        listItm.ToolTipText &= vbCrLf & "数字を指定"
                        ' The values shown come from CStr of the same enum members that the
                        ' SIME_TYPE check compares against.
                        listItm.ToolTipText &= vbCrLf & CStr(FKDef.genmSimeType.Getu) & ":月締め　" & CStr(FKDef.genmSimeType.Tudo) & ":都度請求"

                    Case MyId.KAISYU_CD_TUDO
                        listItm.Text = "回収方法都度請求用"
                        listItm.ToolTipText &= vbCrLf & "回収・決済方法マスタに登録済みのコードを指定"

                    Case MyId.SIME_YMD1
                        listItm.Text = "締日"
                        listItm.ToolTipText &= vbCrLf & "数字を指定"
                        ' The hint about 0 for the per-invoice type is shown to the user only, and
                        ' CheckDataLine checks just the numeric form.
                        listItm.ToolTipText &= vbCrLf & "月締めの場合1～27または99（末日）、都度の場合は0"

                    Case MyId.KAISYU_CD1
                        listItm.Text = "回収方法コード"
                        listItm.ToolTipText &= vbCrLf & "回収・決済方法マスタに登録済みのコードを指定"

                    Case MyId.CHUKET_MD
                        listItm.Text = "中間決算月日"
                        listItm.ToolTipText &= vbCrLf & "数字4桁　mmdd形式　で指定"

                    Case MyId.CHUKET_KAISYU_CD
                        listItm.Text = "中間決算　回収方法コード"
                        listItm.ToolTipText &= vbCrLf & "回収・決済方法マスタに登録済みのコードを指定"

                    Case MyId.HONKET_MD
                        listItm.Text = "本決算月日"
                        listItm.ToolTipText &= vbCrLf & "数字4桁　mmdd形式　で指定"

                    Case MyId.HONKET_KAISYU_CD
                        listItm.Text = "本決算　回収方法コード"
                        listItm.ToolTipText &= vbCrLf & "回収・決済方法マスタに登録済みのコードを指定"

                    Case MyId.SEK_PRN_FL
                        listItm.Text = "請求書種類"
                        listItm.ToolTipText &= vbCrLf & "数字を指定"
                        listItm.ToolTipText &= vbCrLf & CStr(FKDef.genmSekPrnFl.None) & "=不要　" & CStr(FKDef.genmSekPrnFl.Normal) & ":標準"

                    Case MyId.TOKSK_SYUBETU
                        listItm.Text = "得意先種別"
                        listItm.ToolTipText &= vbCrLf & "数字を指定"
                        listItm.ToolTipText &= vbCrLf & CStr(FKDef.genmTokskSyubetu.Normal) & ":通常得意先　" & CStr(FKDef.genmTokskSyubetu.Jisya) & ":自社"

                    Case MyId.KNG_HSU_FL
                        listItm.Text = "金額端数区分"
                        listItm.ToolTipText &= vbCrLf & "数字を指定"
                        listItm.ToolTipText &= vbCrLf & CStr(FKDef.genmKngHsuFl.Kirisute) & ":切捨 " & CStr(FKDef.genmKngHsuFl.Kiriage) & ":切上 " & CStr(FKDef.genmKngHsuFl.Sisyagonyu) & ":四捨五入"

                    Case MyId.TAX_PROC_FL
                        listItm.Text = "税処理区分"
                        listItm.ToolTipText &= vbCrLf & "数値を指定"
                        listItm.ToolTipText &= vbCrLf & CStr(FKDef.genmTaxProcFl.Seikyu) & ":請求時外税　" & CStr(FKDef.genmTaxProcFl.Denpyou) & ":伝票毎外税　" & CStr(FKDef.genmTaxProcFl.Keisan_Sinai) & ":税計算なし"
                        listItm.ToolTipText &= vbCrLf
                        ' CheckDataLine itself does not test TAX_PROC_FL against SIME_TYPE.
                        listItm.ToolTipText &= vbCrLf & "都度請求の場合、「" & CStr(FKDef.genmTaxProcFl.Seikyu) & ":請求時外税」は指定できません"
                        listItm.ToolTipText &= vbCrLf & "月締の場合、「" & CStr(FKDef.genmTaxProcFl.Denpyou) & ":伝票毎外税」は指定できません"

                    Case MyId.TAX_GENBA_BETU
                        listItm.Text = "現場別請求時外税"
                        listItm.ToolTipText &= vbCrLf & "数値を指定"
                        listItm.ToolTipText &= vbCrLf & CStr(FKDef.genmTaxGenbaBetu.chkOff) & ":しない " & CStr(FKDef.genmTaxGenbaBetu.chkOn) & ":する"
                        listItm.ToolTipText &= vbCrLf & "請求時外税の得意先にのみ有効な項目です"

                    Case MyId.TAX_HSU_FL
                        listItm.Text = "税端数区分"
                        listItm.ToolTipText &= vbCrLf & "数字を指定"
                        listItm.ToolTipText &= vbCrLf & CStr(FKDef.genmTaxHsuFl.Kirisute) & ":切捨 " & CStr(FKDef.genmTaxHsuFl.Kiriage) & ":切上 " & CStr(FKDef.genmTaxHsuFl.Sisyagonyu) & ":四捨五入"

                    Case MyId.GENKAKE_FL
                        listItm.Text = "現掛区分"
                        listItm.ToolTipText &= vbCrLf & "数字を指定"
                        listItm.ToolTipText &= vbCrLf & CStr(FKDef.genmGenKakeFl.Kake) & ":掛売上　" & CStr(FKDef.genmGenKakeFl.Genkin) & ":現金売上"

                    Case MyId.TESUURYO_FL
                        listItm.Text = "手数料負担区分"
                        listItm.ToolTipText &= vbCrLf & "数字を指定"
                        listItm.ToolTipText &= vbCrLf & CStr(FKDef.genmTesuuryoFl.Touhou) & ":当方　" & CStr(FKDef.genmTesuuryoFl.Sakihou) & ":先方"

                    Case MyId.TEGATA_SITE
                        listItm.Text = "手形サイト"
                        listItm.ToolTipText &= vbCrLf & "数値を指定"
                        ' The 0 to 999 range shown matches the TEGATA_SITE check after CInt
                        ' rounding.
                        listItm.ToolTipText &= vbCrLf & 0 & "～" & "999"

                    Case MyId.KOZA_CD
                        listItm.Text = "口座コード"
                        listItm.ToolTipText &= vbCrLf & "口座マスタに登録済みのコードを指定"

                    Case MyId.YAYOI_HJO
                        ' Items for the accounting-specific columns are listed only when
                        ' gunyKAIKEI_SOFT equals the member tested. CheckDataLine still accepts
                        ' these columns if they are mapped.
                        If FK01.gunyKAIKEI_SOFT <> FKDef.genmKaikeiSoft.Yayoi Then
                            Continue For
                        End If

                        ' This item is listed only when FK01.gunyKAIKEI_SOFT is Yayoi, the same
                        ' setting that turns on its duplicate check.
                        listItm.Text = "弥生補助"
                        listItm.ToolTipText &= vbCrLf & 24 & " ﾊﾞｲﾄまで"
                        listItm.ToolTipText &= vbCrLf & "弥生補助はシフトJISで入力可能な文字しか設定できません。シフトJIS以外の文字が指定された場合は文字化けする可能性があります"
                    Case MyId.BUGYO_TORISK
                        If FK01.gunyKAIKEI_SOFT <> FKDef.genmKaikeiSoft.Bugyo_i Then
                            Continue For
                        End If

                        listItm.Text = "奉行取引先"
                        listItm.ToolTipText &= vbCrLf & "半角文字のみ"
                        listItm.ToolTipText &= vbCrLf & 13 & " ﾊﾞｲﾄまで"
                    Case MyId.DAIJIN_HJO
                        If FK01.gunyKAIKEI_SOFT <> FKDef.genmKaikeiSoft.Daijin Then
                            Continue For
                        End If

                        listItm.Text = "大臣補助"
                        listItm.ToolTipText &= vbCrLf & "半角文字のみ"
                        listItm.ToolTipText &= vbCrLf & 4 & " ﾊﾞｲﾄまで"

                    Case MyId.SOUSAI_SIRSK_CD
                        listItm.Text = "相殺仕入先コード"
                        listItm.ToolTipText &= vbCrLf & "仕入先マスタに登録済みのコードを指定"

                    ' This range depends on IRAININ_NM through JIDO_MEIGI staying next to each
                    ' other in MyId (40 to 49). A member inserted between them would fall under
                    ' this option check.
                    Case MyId.IRAININ_NM To MyId.JIDO_MEIGI
                        ' When the option value is 0, the whole auto-debit range is left out of
                        ' the list.
                        If FK01.gunyFB_HIKI_NYUKIN_OPTION = 0 Then
                            Continue For
                        End If

                        ' The inner Select picks the label inside the auto-debit range, and its
                        ' Case Else drops any value in the range that has no entry.
                        Select Case intI
                            Case MyId.IRAININ_NM
                                listItm.Text = "振込依頼人名"
                                listItm.ToolTipText &= vbCrLf & "振込依頼人名のカナを指定"
                                listItm.ToolTipText &= vbCrLf & 48 & " ﾊﾞｲﾄまで"

                            Case MyId.JIDO_HIKI_YOUHI
                                listItm.Text = "FB振替依頼"
                                listItm.ToolTipText &= vbCrLf & "数字を指定"
                                listItm.ToolTipText &= vbCrLf & 0 & ":しない " & 1 & ":する"

                            Case MyId.JIDO_HIKI_KOZA_FL
                                listItm.Text = "引落口座指定"
                                listItm.ToolTipText &= vbCrLf & "数字を指定"
                                listItm.ToolTipText &= vbCrLf & 0 & ":取引口座を使用 " & 1 & ":得意先で設定"

                            Case MyId.JIDO_BANK_CD
                                listItm.Text = "引落銀行コード"
                                listItm.ToolTipText &= vbCrLf & "振替依頼する、かつ、引落口座指定が「得意先で設定」の場合は指定必須"
                                listItm.ToolTipText &= vbCrLf
                                listItm.ToolTipText &= vbCrLf & "銀行コード（半角数字 " & 4 & " 桁）を指定"

                            Case MyId.JIDO_BANK_NM
                                listItm.Text = "引落銀行名"
                                listItm.ToolTipText &= vbCrLf & "振替依頼する、かつ、引落口座指定が「得意先で設定」の場合は指定必須"
                                listItm.ToolTipText &= vbCrLf
                                listItm.ToolTipText &= vbCrLf & "銀行名（半角カナ " & 15 & " 桁まで）を指定"

                            Case MyId.JIDO_SITEN_CD
                                listItm.Text = "引落支店コード"
                                listItm.ToolTipText &= vbCrLf & "振替依頼する、かつ、引落口座指定が「得意先で設定」の場合は指定必須"
                                listItm.ToolTipText &= vbCrLf
                                listItm.ToolTipText &= vbCrLf & "支店コード（半角数字 " & 3 & " 桁）を指定"

                            Case MyId.JIDO_SITEN_NM
                                listItm.Text = "引落支店名"
                                listItm.ToolTipText &= vbCrLf & "振替依頼する、かつ、引落口座指定が「得意先で設定」の場合は指定必須"
                                listItm.ToolTipText &= vbCrLf
                                listItm.ToolTipText &= vbCrLf & "支店名（半角カナ " & 15 & " 桁まで）を指定"

                            Case MyId.JIDO_KOZA_SYU
                                listItm.Text = "引落口座種別"
                                listItm.ToolTipText &= vbCrLf & "振替依頼する、かつ、引落口座指定が「得意先で設定」の場合は指定必須"
                                listItm.ToolTipText &= vbCrLf
                                listItm.ToolTipText &= vbCrLf & CStr(FKDef.genmKozaSyu.Futu) & ":普通、" & CStr(FKDef.genmKozaSyu.Toza) & ":当座"

                            Case MyId.JIDO_KOZA_NO
                                listItm.Text = "引落口座番号"
                                listItm.ToolTipText &= vbCrLf & "振替依頼する、かつ、引落口座指定が「得意先で設定」の場合は指定必須"
                                listItm.ToolTipText &= vbCrLf
                                listItm.ToolTipText &= vbCrLf & "口座番号（半角数字 " & 7 & " 桁）を指定"

                            Case MyId.JIDO_MEIGI
                                listItm.Text = "引落口座名義"
                                listItm.ToolTipText &= vbCrLf & "振替依頼する、かつ、引落口座指定が「得意先で設定」の場合は指定必須"
                                listItm.ToolTipText &= vbCrLf
                                listItm.ToolTipText &= vbCrLf & "口座名義（半角カナ " & 30 & " 桁まで）を指定"

                            ' This keeps an unexpected value inside the range from being added
                            ' with an empty label.
                            Case Else
                                Continue For
                        End Select

                    Case MyId.YSN_T_DAY
                        listItm.Text = "与信常備終了日"
                        listItm.ToolTipText &= vbCrLf & "日付を指定　yyyymmdd形式"

                    Case MyId.YSN_T_GAK
                        listItm.Text = "与信常備限度額"
                        listItm.ToolTipText &= vbCrLf & "数値を指定"
                        listItm.ToolTipText &= vbCrLf & "0～ " & "999999999999"

                    Case MyId.YSN_R_DAY
                        listItm.Text = "与信臨時終了日"
                        listItm.ToolTipText &= vbCrLf & "日付を指定　yyyymmdd形式"

                    Case MyId.YSN_R_GAK
                        listItm.Text = "与信臨時限度額"
                        listItm.ToolTipText &= vbCrLf & "数値を指定"
                        listItm.ToolTipText &= vbCrLf & "0～ " & "999999999999"

                    Case MyId.HOSYO_SEIQ_FL
                        listItm.Text = "保証請求区分"
                        listItm.ToolTipText &= vbCrLf & "数字を指定"
                        listItm.ToolTipText &= vbCrLf & CStr(FKDef.genmHosyoSeqFl.Situgen) & ":出庫時　" & CStr(FKDef.genmHosyoSeqFl.Nyusyu) & ":入庫時　" & CStr(FKDef.genmHosyoSeqFl.Mukou) & ":無効"

                    Case MyId.HOSYO_NISSU
                        listItm.Text = "保証日数"
                        listItm.ToolTipText &= vbCrLf & "保証日数を指定"
                        listItm.ToolTipText &= vbCrLf & "範囲（0～" & 99 & "）"

                    Case MyId.TKA_SYURUI
                        listItm.Text = "販売単価種類"
                        listItm.ToolTipText &= vbCrLf & "数字を指定"
                        listItm.ToolTipText &= vbCrLf & CStr(FKDef.genmTokskTkaSyurui.Normal) & ":標準売上単価　" & CStr(FKDef.genmTokskTkaSyurui.Uriage_Tanka_1) & "～" & CStr(FKDef.genmTokskTkaSyurui.Uriage_Tanka_4) & ":売上単価1～4　" & CStr(FKDef.genmTokskTkaSyurui.Uriage_Genkatanka) & ":売上原単価　" & CStr(FKDef.genmTokskTkaSyurui.Sityou_Tanka) & "=最終売上単価"

                    Case MyId.TKA_KAKE_RATE
                        listItm.Text = "販売単価掛率"
                        listItm.ToolTipText &= vbCrLf & "数値を指定"
                        listItm.ToolTipText &= vbCrLf & "0～255"

                    Case MyId.TKA_SYURUI_RENT
                        listItm.Text = "ﾚﾝﾀﾙ単価種類"
                        listItm.ToolTipText &= vbCrLf & "数字を指定"
                        listItm.ToolTipText &= vbCrLf & CStr(FKDef.genmTokskTkaSyurui.Normal) & ":標準売上単価　" & CStr(FKDef.genmTokskTkaSyurui.Uriage_Tanka_1) & "～" & CStr(FKDef.genmTokskTkaSyurui.Uriage_Tanka_4) & ":売上単価1～4"

                    Case MyId.TKA_KAKE_RATE_RENT
                        listItm.Text = "ﾚﾝﾀﾙ単価掛率"
                        listItm.ToolTipText &= vbCrLf & "数値を指定"
                        listItm.ToolTipText &= vbCrLf & "0～255"

                    Case MyId.TKA_SYURUI_KIHON
                        listItm.Text = "基本料単価種類"
                        listItm.ToolTipText &= vbCrLf & "数字を指定"
                        listItm.ToolTipText &= vbCrLf & CStr(FKDef.genmTokskTkaSyurui.Normal) & ":標準売上単価　" & CStr(FKDef.genmTokskTkaSyurui.Uriage_Tanka_1) & "～" & CStr(FKDef.genmTokskTkaSyurui.Uriage_Tanka_4) & ":売上単価1～4"

                    Case MyId.TKA_KAKE_RATE_KIHON
                        listItm.Text = "基本料単価掛率"
                        listItm.ToolTipText &= vbCrLf & "数値を指定"
                        listItm.ToolTipText &= vbCrLf & "0～255"

                    Case MyId.NHN_PRN_FL
                        listItm.Text = "納品書種類"
                        listItm.ToolTipText &= vbCrLf & "数字を指定"
                        listItm.ToolTipText &= vbCrLf & CStr(FKDef.genmNhnPrnFl.None) & ":不要　" & CStr(FKDef.genmNhnPrnFl.Normal) & ":標準"

                    Case MyId.NHNSEQ_PRN_FL
                        listItm.Text = "納品請求書種類"
                        listItm.ToolTipText &= vbCrLf & "数字を指定"
                        listItm.ToolTipText &= vbCrLf & CStr(FKDef.genmNhnSeqPrnFl.None) & ":不要　" & CStr(FKDef.genmNhnSeqPrnFl.Normal) & ":標準"

                    Case MyId.HIKITORI_PRN_FL
                        listItm.Text = "引取書種類"
                        listItm.ToolTipText &= vbCrLf & "数字を指定"
                        listItm.ToolTipText &= vbCrLf & CStr(FKDef.genmHikitoriPrnFl.None) & ":不要　" & CStr(FKDef.genmHikitoriPrnFl.Normal) & ":標準"

                    Case MyId.KENSYU_PRN_FL
                        listItm.Text = "検収報告書種類"
                        listItm.ToolTipText &= vbCrLf & "数字を指定"
                        listItm.ToolTipText &= vbCrLf & CStr(FKDef.genmKensyuPrnFl.None) & ":不要　" & CStr(FKDef.genmKensyuPrnFl.Normal) & ":標準"

                    Case MyId.TOKSK_BNR_CD
                        listItm.Text = "得意先分類コード"
                        listItm.ToolTipText &= vbCrLf & "得意先分類マスタに登録済みのコードを指定"

                    ' The number in the label is the offset within the range. For example,
                    ' TOKSK_KBN3 (69) gives 69 - 67 + 1 = 3.
                    Case MyId.TOKSK_KBN1 To MyId.TOKSK_KBN5
                        ' The label number comes from the offset, and every classification tooltip
                        ' says one half-width character.
                        listItm.Text = "得意先区分" & (CStr(intI - MyId.TOKSK_KBN1 + 1))
                        listItm.ToolTipText &= vbCrLf & "半角1文字のみ"

                    Case MyId.BIKOU
                        listItm.Text = "備考"
                        listItm.ToolTipText &= vbCrLf & 40 & " ﾊﾞｲﾄまで"

                    Case MyId.BIKOU2
                        listItm.Text = "備考2"
                        listItm.ToolTipText &= vbCrLf & 40 & " ﾊﾞｲﾄまで"

                    Case MyId.BIKOU3
                        listItm.Text = "備考3"
                        listItm.ToolTipText &= vbCrLf & 40 & " ﾊﾞｲﾄまで"

                    Case MyId.SIYO_KBN
                        listItm.Text = "使用区分"
                        listItm.ToolTipText &= vbCrLf & "数字を指定"
                        listItm.ToolTipText &= vbCrLf & CStr(FKDef.genmSiyoKbn.Siyou_Siyousi) & ":使用しない　" & CStr(FKDef.genmSiyoKbn.Siyou_SiyouSaki) & ":使用する　" & CStr(FKDef.genmSiyoKbn.Siyousi) & ":売上停止"


                    Case Else
                        ' TOKSK_CD and any ID without a case here are left out of the list.
                        Continue For
                End Select

                ' Tag holds the MyId value, so reordering the enum changes what each item stands
                ' for.
                listItm.Tag = intI
                ' Only items whose Text was set are added. Cases that Continue For never reach
                ' this line.
                If listItm.Text.Trim <> "" Then
                    PO_ListView.Items.Add(listItm)
                End If

            Next

            ' Success is returned after the list is rebuilt, even if gunyKAIKEI_SOFT and the
            ' option leave some items out.
            SetListTokskItem = ConstCls.RTN_NORMAL

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetMethod.Name

        End Try

    End Function

End Module
