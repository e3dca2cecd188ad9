' Provides two kinds of routine: helpers that copy a DataRow into the header, line and second line
' structures, and WriteFromList, which writes a list of headers as inserts, updates or deletes.
' Each header is routed by its KousinSiji value, and a DEN_NO of 999999999 sends it to the
' IkkatuZei variant of each operation instead of the plain one. All writes share the connection
' object m_Com01. When PI_CanCommit is True, one transaction wraps the whole list: it is committed
' only after every item succeeds and is rolled back in the Finally block on any early exit.
Option Explicit On

Imports FKDef.GlobalFunctions
Imports FKDef.GlobalConst
Imports MiteRio.CLS_D31_Sir
Imports MiteRio.CLS_M33_SishrDataSekkei

Partial Public Class CLS_D31_Sir

#Region "定数・変数定義"

    'クラスのメンバー変数
#End Region

#Region "内部プロシージャー"
    ''' <summary>
    ''' Initialize runs first so any field not read from the row keeps its default. String columns
    ''' are trimmed, enum-typed flags go through CInt and then CType, and the three timestamp
    ''' columns are turned into text. The row must hold non-null values in every column read here,
    ''' since CStr, CInt, CDec and CDate on DBNull raise InvalidCastException.
    ''' </summary>
    Private Sub SetToStructHd(ByRef PI_dr As DataRow, ByRef PO_Struct As gtypSirHd)
        PO_Struct.Initialize()

        'SELECT文の並び
        PO_Struct.KAISYA_CD = CStr(PI_dr.Item("KAISYA_CD")).Trim()
        PO_Struct.DATA_NO = CInt(PI_dr.Item("DATA_NO"))
        PO_Struct.SETL_YMD = CStr(PI_dr.Item("SETL_YMD")).Trim()
        PO_Struct.MON_SIMYMD = CStr(PI_dr.Item("MON_SIMYMD")).Trim()
        PO_Struct.DEN_YMD = CStr(PI_dr.Item("DEN_YMD")).Trim()
        PO_Struct.HAIT_YMD = CStr(PI_dr.Item("HAIT_YMD")).Trim()
        PO_Struct.DEN_NO = CInt(PI_dr.Item("DEN_NO"))
        PO_Struct.SIHSK_CD = CStr(PI_dr.Item("SIHSK_CD")).Trim()
        PO_Struct.SIRSK_CD = CStr(PI_dr.Item("SIRSK_CD")).Trim()
        PO_Struct.SIRSK_NM1 = CStr(PI_dr.Item("SIRSK_NM1")).Trim()
        PO_Struct.SIRSK_NM2 = CStr(PI_dr.Item("SIRSK_NM2")).Trim()
        PO_Struct.GOTANTOU = CStr(PI_dr.Item("GOTANTOU")).Trim()
        PO_Struct.GENKAKE_FL = CType(CInt(PI_dr.Item("GENKAKE_FL")), FKDef.genmGenKakeFl)
        PO_Struct.TAX_PROC_FL = CType(CInt(PI_dr.Item("TAX_PROC_FL")), FKDef.genmTaxProcFl)
        PO_Struct.HDATA_NO = CInt(PI_dr.Item("HDATA_NO"))
        PO_Struct.HTU_NO = CStr(PI_dr.Item("HTU_NO")).Trim()
        PO_Struct.TAN_CD = CStr(PI_dr.Item("TAN_CD")).Trim()
        PO_Struct.BUKA_CD = CStr(PI_dr.Item("BUKA_CD")).Trim()
        PO_Struct.JIGYOU_CD = CStr(PI_dr.Item("JIGYOU_CD")).Trim()
        PO_Struct.TOKSK_CD = CStr(PI_dr.Item("TOKSK_CD")).Trim()
        PO_Struct.GENBA_CD = CStr(PI_dr.Item("GENBA_CD")).Trim()
        PO_Struct.POST_NO = CStr(PI_dr.Item("POST_NO")).Trim()
        PO_Struct.ADR1 = CStr(PI_dr.Item("ADR1")).Trim()
        PO_Struct.ADR2 = CStr(PI_dr.Item("ADR2")).Trim()
        PO_Struct.TELNO = CStr(PI_dr.Item("TELNO")).Trim()
        PO_Struct.SIME_YMD = CStr(PI_dr.Item("SIME_YMD")).Trim()
        PO_Struct.KEIJO_FL = CType(CInt(PI_dr.Item("KEIJO_FL")), FKDef.genmKeijoFl)
        PO_Struct.TEKI_CD = CStr(PI_dr.Item("TEKI_CD")).Trim()
        PO_Struct.TEKI_NM = CStr(PI_dr.Item("TEKI_NM")).Trim()
        PO_Struct.MEMO = CStr(PI_dr.Item("MEMO")).Trim()
        PO_Struct.FILE_PATH = CStr(PI_dr.Item("FILE_PATH")).Trim()
        PO_Struct.SIME_SAKUSEI_FL = CInt(PI_dr.Item("SIME_SAKUSEI_FL"))
        PO_Struct.CHECK_FL = CInt(PI_dr.Item("CHECK_FL"))
        PO_Struct.DEN_FL = CInt(PI_dr.Item("DEN_FL"))
        PO_Struct.TENSO_FL = CType(CInt(PI_dr.Item("TENSO_FL")), FKDef.genmTensoFl)
        PO_Struct.TOTAL_KIN = CDec(PI_dr.Item("TOTAL_KIN"))
        PO_Struct.LINE_CNT = CInt(PI_dr.Item("LINE_CNT"))
        ' The invariant culture keeps the "yyyy/MM/dd HH:mm:ss" text identical whatever the
        ' regional settings of the machine, so the stored strings compare and sort the same
        ' everywhere.
        PO_Struct.TRK_YMD = CDate(PI_dr.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.MNT_YMD = CDate(PI_dr.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.CHG_YMD = CDate(PI_dr.Item("CHG_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.INPMAN = CStr(PI_dr.Item("INPMAN")).Trim()
        PO_Struct.CNTER = CInt(PI_dr.Item("CNTER"))
        PO_Struct.CNTER_Htu = CInt(PI_dr.Item("CNTER_Htu"))
        PO_Struct.KNG_HSU_FL = CType(CInt(PI_dr.Item("KNG_HSU_FL")), FKDef.genmKngHsuFl)
        PO_Struct.TAX_HSU_FL = CType(CInt(PI_dr.Item("TAX_HSU_FL")), FKDef.genmTaxHsuFl)
        PO_Struct.CNTER_Sir = CInt(PI_dr.Item("CNTER_Sir"))
        PO_Struct.SIRSK_RM = CStr(PI_dr.Item("SIRSK_RM")).Trim()
        PO_Struct.Sih_SHA_SIM_YMD = CStr(PI_dr.Item("Sih_SHA_SIM_YMD")).Trim()
        PO_Struct.TAN_RM = CStr(PI_dr.Item("TAN_RM")).Trim()
        PO_Struct.JIGYOU_RM = CStr(PI_dr.Item("JIGYOU_RM")).Trim()
        PO_Struct.INPMAN_RM = CStr(PI_dr.Item("INPMAN_RM")).Trim()

    End Sub

    ''' <summary>
    ''' Columns whose names also exist on the header are read through a "Bd_" alias (JDATA_NO,
    ''' JYU_NO, HDATA_NO, HTU_NO, CNTER_Htu, the timestamps, INPMAN and CNTER), so the query that
    ''' feeds this routine must return the line versions under those aliases. HIN_NM1, KIKAKU,
    ''' SIME_YMD_AUTO, KIKAN_FROM, KIKAN_TO, BIKOU, KensyuHinCd and KensyuHinNm are copied untrimmed
    ''' and keep any padding.
    ''' </summary>
    Private Sub SetToStructBd(ByRef PI_dr As DataRow, ByRef PO_BdStruct As gtypSirBd)
        PO_BdStruct.Initialize()

        'SELECT文の並び
        PO_BdStruct.MEI_SEQ = CInt(PI_dr.Item("MEI_SEQ"))
        PO_BdStruct.LINE_NO = CInt(PI_dr.Item("LINE_NO"))
        PO_BdStruct.DENKU_CD = CStr(PI_dr.Item("DENKU_CD")).Trim()
        PO_BdStruct.JDATA_NO = CInt(PI_dr.Item("Bd_JDATA_NO"))
        PO_BdStruct.JYU_NO = CStr(PI_dr.Item("Bd_JYU_NO")).Trim()
        PO_BdStruct.JMEI_SEQ = CInt(PI_dr.Item("JMEI_SEQ"))
        PO_BdStruct.JLINE_NO = CInt(PI_dr.Item("JLINE_NO"))
        PO_BdStruct.HDATA_NO = CInt(PI_dr.Item("Bd_HDATA_NO"))
        PO_BdStruct.HTU_NO = CStr(PI_dr.Item("Bd_HTU_NO")).Trim()
        PO_BdStruct.CNTER_Htu = CInt(PI_dr.Item("Bd_CNTER_Htu"))
        PO_BdStruct.HMEI_SEQ = CInt(PI_dr.Item("HMEI_SEQ"))
        PO_BdStruct.HLINE_NO = CInt(PI_dr.Item("HLINE_NO"))
        PO_BdStruct.SOUKO_CD = CStr(PI_dr.Item("SOUKO_CD")).Trim()
        PO_BdStruct.HIN_CD = CStr(PI_dr.Item("HIN_CD")).Trim()
        PO_BdStruct.HIN_NM1 = CStr(PI_dr.Item("HIN_NM1"))
        PO_BdStruct.KIKAKU = CStr(PI_dr.Item("KIKAKU"))
        PO_BdStruct.HIN_SYU_CD = CStr(PI_dr.Item("HIN_SYU_CD")).Trim()
        PO_BdStruct.KAZEI_CD = CStr(PI_dr.Item("KAZEI_CD")).Trim()
        PO_BdStruct.ZEIRIT = CInt(PI_dr.Item("ZEIRIT"))
        PO_BdStruct.SUR = CDec(PI_dr.Item("SUR"))
        PO_BdStruct.TANI_NM = CStr(PI_dr.Item("TANI_NM")).Trim()      '単位
        PO_BdStruct.TANKA = CDec(PI_dr.Item("TANKA"))
        PO_BdStruct.TANKA_ZEIOFF = CDec(PI_dr.Item("TANKA_ZEIOFF"))
        PO_BdStruct.KIN = CDec(PI_dr.Item("KIN"))
        PO_BdStruct.ZEIOFF = CDec(PI_dr.Item("ZEIOFF"))
        PO_BdStruct.ZEI = CDec(PI_dr.Item("ZEI"))
        PO_BdStruct.IKKATUZEI = CDec(PI_dr.Item("IKKATUZEI"))
        PO_BdStruct.KAIK_IKKATUZEI = CDec(PI_dr.Item("KAIK_IKKATUZEI"))
        PO_BdStruct.MIHA_IKKATUZEI = CDec(PI_dr.Item("MIHA_IKKATUZEI"))
        PO_BdStruct.SYUKKA_DATA_NO = CInt(PI_dr.Item("SYUKKA_DATA_NO"))
        PO_BdStruct.URI_DATA_NO = CInt(PI_dr.Item("URI_DATA_NO"))
        PO_BdStruct.URI_MEI_SEQ = CInt(PI_dr.Item("URI_MEI_SEQ"))
        PO_BdStruct.KENSYU_DATA_NO = CInt(PI_dr.Item("KENSYU_DATA_NO"))
        PO_BdStruct.KENSYU_MEI_SEQ = CInt(PI_dr.Item("KENSYU_MEI_SEQ"))
        PO_BdStruct.SIME_YMD_AUTO = CStr(PI_dr.Item("SIME_YMD_AUTO"))
        PO_BdStruct.TUKISU = CInt(PI_dr.Item("TUKISU"))
        PO_BdStruct.NISSU = CInt(PI_dr.Item("NISSU"))
        PO_BdStruct.KIKAN_FROM = CStr(PI_dr.Item("KIKAN_FROM"))
        PO_BdStruct.KIKAN_TO = CStr(PI_dr.Item("KIKAN_TO"))
        PO_BdStruct.BIKOU = CStr(PI_dr.Item("BIKOU"))
        PO_BdStruct.CHECK_MK = CInt(PI_dr.Item("CHECK_MK"))
        PO_BdStruct.TRK_YMD = CDate(PI_dr.Item("Bd_TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_BdStruct.MNT_YMD = CDate(PI_dr.Item("Bd_MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_BdStruct.CHG_YMD = CDate(PI_dr.Item("Bd_CHG_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_BdStruct.INPMAN = CStr(PI_dr.Item("Bd_INPMAN")).Trim()
        PO_BdStruct.CNTER = CInt(PI_dr.Item("Bd_CNTER"))
        PO_BdStruct.HMeiNoukiYmd = CStr(PI_dr.Item("HMeiNoukiYmd")).Trim()
        PO_BdStruct.HtuSur = CDec(PI_dr.Item("HtuSur"))
        PO_BdStruct.HtuKin = CDec(PI_dr.Item("HtuKin"))
        PO_BdStruct.NYUUKA_FL = CType(CInt(PI_dr.Item("NYUUKA_FL")), FKDef.genmNyuukaFl)
        ' The NyuukaCnt, NyuukaSur and NyuukaKin columns cover all matching rows, this one
        ' included, so this line's own count, SUR and KIN are subtracted out. For example,
        ' NyuukaCnt 3, NyuukaSur 10, SUR 4, NyuukaKin 5000 and KIN 2000 give NyuukaCnt_Other 2,
        ' NyuukaSur_Other 6 and NyuukaKin_Other 3000. When the count is zero, the _Other fields
        ' keep their initialized values.
        If CDec(PI_dr.Item("NyuukaCnt")) <> 0 Then
            '入荷変動数量有の時のみ設定
            PO_BdStruct.NyuukaCnt_Other = CInt(PI_dr.Item("NyuukaCnt")) - 1
            PO_BdStruct.NyuukaSur_Other = CDec(PI_dr.Item("NyuukaSur")) - CDec(PI_dr.Item("SUR"))
            PO_BdStruct.NyuukaKin_Other = CDec(PI_dr.Item("NyuukaKin")) - CDec(PI_dr.Item("KIN"))
        End If

        ' KihonLine is only reset here and is not filled from the row.
        PO_BdStruct.KihonLine.Initialize()
        PO_BdStruct.DENKU_RM = CStr(PI_dr.Item("DENKU_RM")).Trim()
        PO_BdStruct.SOUKO_RM = CStr(PI_dr.Item("SOUKO_RM")).Trim()
        PO_BdStruct.HIN_SYU_RM = CStr(PI_dr.Item("HIN_SYU_RM")).Trim()
        PO_BdStruct.HIN_SYU_BNR = CType(CInt(PI_dr.Item("HIN_SYU_BNR")), FKDef.genmHinSyuBnr)
        PO_BdStruct.KAZEI_RM = CStr(PI_dr.Item("KAZEI_RM")).Trim()
        PO_BdStruct.D11_URI_DEN_NO = CInt(PI_dr.Item("URI_DEN_NO"))
        PO_BdStruct.D53_KENSYU_NO = CInt(PI_dr.Item("KENSYU_NO"))
        PO_BdStruct.KensyuHinCd = CStr(PI_dr.Item("KensyuHinCd"))
        PO_BdStruct.KensyuHinNm = CStr(PI_dr.Item("KensyuHinNm"))
        '品名の汎用項目（品区、消費等）
        PO_BdStruct.Hin_JIGYOU_CD = CStr(PI_dr.Item("Hin_JIGYOU_CD")).Trim()
        PO_BdStruct.Hin_SYOKEIHI_FL = CInt(PI_dr.Item("Hin_SYOKEIHI_FL"))
        PO_BdStruct.Hin_KAZEI_SIRCD = CStr(PI_dr.Item("Hin_KAZEI_SIRCD")).Trim()
        PO_BdStruct.Hin_ZAIKO_YOUHI = CType(CInt(PI_dr.Item("Hin_ZAIKO_YOUHI")), FKDef.genmZaikoYouhi)
        PO_BdStruct.Hin_JISYA_TASYA_FL = CType(CInt(PI_dr.Item("Hin_JISYA_TASYA_FL")), FKDef.genmJisyaTasyaFl)

    End Sub

    ''' <summary>
    ''' Copies only the tax and amount columns into the second line structure. ExistLine is set to
    ''' True so a filled entry can be told apart from one that was only initialized. The counter
    ''' comes from the aliased Bd_CNTER column, as in SetToStructBd.
    ''' </summary>
    Private Sub SetToStructBd2(ByRef PI_dr As DataRow, ByRef PO_Bd2Struct As gtypSirBd2)
        PO_Bd2Struct.Initialize()

        'SELECT文の並び
        PO_Bd2Struct.ExistLine = True
        PO_Bd2Struct.KAZEI_CD = CStr(PI_dr.Item("KAZEI_CD")).Trim()
        PO_Bd2Struct.KAZEI_RM = CStr(PI_dr.Item("KAZEI_RM")).Trim()
        PO_Bd2Struct.ZEIRIT = CInt(PI_dr.Item("ZEIRIT"))
        PO_Bd2Struct.TANKA = CDec(PI_dr.Item("TANKA"))
        PO_Bd2Struct.KIN = CDec(PI_dr.Item("KIN"))
        PO_Bd2Struct.ZEIOFF = CDec(PI_dr.Item("ZEIOFF"))
        PO_Bd2Struct.ZEI = CDec(PI_dr.Item("ZEI"))
        PO_Bd2Struct.IKKATUZEI = CDec(PI_dr.Item("IKKATUZEI"))
        PO_Bd2Struct.CNTER = CInt(PI_dr.Item("Bd_CNTER"))

    End Sub

#End Region

#Region "公開プロシージャー"

#Region "【メイン】一覧から一括書き込み"

    ''' <summary>
    ''' 伝票の内容を一括で書き込み（新規・修正・削除）
    ''' </summary>
    ''' <param name="PI_HdList">書き込むデータのリスト</param>
    ''' <param name="PI_MntYmd">処理時点</param>
    ''' <param name="PI_CanCommit">書き込み処理内でコミットOKか否か（リスト内の１件がエラーの時に全件書き込み無しにすべきか否か）</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ or 警告メッセ－ジ </param>
    ''' <param name="PO_SaiWrnMsg">警告メッセージ</param>
    ''' <returns>　0:書き込みOK　0以外：以下のエラーコードの何れか
    '''  -255：OTHER　-100：サーバーエラー　-150：DB更新時に排他エラー</returns>
    ''' <remarks></remarks>
    Public Function WriteFromList(ByRef PI_HdList As List(Of gtypSirHd),
                                  ByVal PI_MntYmd As String,
                                  ByVal PI_CanCommit As Boolean,
                                  ByRef PO_ErrMsg As String,
                                  ByRef PO_SaiWrnMsg As String,
                                  Optional ByVal PI_AutoUpdate_HtuNyuukaFl As Boolean = True) As Integer

        ' Starts at -255 (OTHER), so every failure path that does not store a more specific code
        ' returns OTHER.
        Dim WRtn As Integer = -255
        Dim WLockErr As Integer
        ' Records whether this call opened the transaction. The Finally block rolls back only when
        ' this flag is still True.
        Dim WBeginTrd As Boolean = False

        Try
            PO_ErrMsg = ""

            ' A null or empty list counts as success and returns before any transaction is
            ' started.
            If PI_HdList Is Nothing Then Return 0
            If PI_HdList.Count = 0 Then Return 0

            ' When PI_CanCommit is False, this method never begins, commits or rolls back a
            ' transaction, and items already written stay as they are if a later item fails.
            If PI_CanCommit Then
                If m_Com01.BeginTrans() <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    ' Exit Try passes through the Finally block with WBeginTrd False, so nothing
                    ' is rolled back, and the method then returns -255 from its last line.
                    Exit Try
                Else
                    WBeginTrd = True
                End If
            End If

            ' Items are written in list order. The first failure jumps to ERR_EXIT, so any items
            ' after it are not attempted.
            For WCnt As Integer = 0 To PI_HdList.Count - 1

                ' A KousinSiji value other than Add, Upd or Del matches no case, and the item is
                ' skipped without error. In every case, DEN_NO 999999999 picks the IkkatuZei
                ' routine and any other number picks the plain one.
                Select Case PI_HdList(WCnt).KousinSiji

                    ' For inserts, any nonzero result leaves WRtn at -255, so lock and server
                    ' codes from the insert routines are not passed back to the caller.
                    Case enmKouSiji.Add
                        '新規
                        If PI_HdList(WCnt).DEN_NO = 999999999 Then
                            '一括税の新規
                            WLockErr = Me.InsertOneDenpyo_IkkatuZei(PI_HdList(WCnt), PI_MntYmd, False, PO_ErrMsg, PO_SaiWrnMsg, True)
                            ' The called routine fills PO_ErrMsg and PO_SaiWrnMsg with its own
                            ' message text before the jump.
                            If WLockErr <> 0 Then
                                GoTo ERR_EXIT
                            End If
                        Else
                            '明細税の新規
                            WLockErr = Me.InsertOneDenpyo(PI_HdList(WCnt), PI_MntYmd, False, PO_ErrMsg, PO_SaiWrnMsg, PI_AutoUpdate_HtuNyuukaFl)
                            ' PI_AutoUpdate_HtuNyuukaFl is passed through only to the plain
                            ' routines. The IkkatuZei insert always receives True in that
                            ' position.
                            If WLockErr <> 0 Then
                                GoTo ERR_EXIT
                            End If
                        End If

                    Case enmKouSiji.Upd
                        '修正
                        If PI_HdList(WCnt).DEN_NO = 999999999 Then
                            '一括税の修正
                            WLockErr = Me.UpdateOneDenpyo_IkkatuZei(PI_HdList(WCnt), PI_MntYmd, False, PO_ErrMsg, True)
                            ' -150 (exclusive-lock error on update) and -100 (server error) are
                            ' returned to the caller as they are, so the caller can tell them
                            ' apart. Any other nonzero code is reported as -255.
                            If WLockErr = -150 OrElse WLockErr = -100 Then
                                WRtn = WLockErr
                                GoTo ERR_EXIT
                            ElseIf WLockErr <> 0 Then
                                GoTo ERR_EXIT
                            End If
                        Else
                            '明細税の修正
                            WLockErr = Me.UpdateOneDenpyo(PI_HdList(WCnt), PI_MntYmd, False, PO_ErrMsg, PI_AutoUpdate_HtuNyuukaFl)
                            ' Applies the same mapping as the IkkatuZei update: -150 and -100 are
                            ' passed through, and everything else becomes -255.
                            If WLockErr = -150 OrElse WLockErr = -100 Then
                                WRtn = WLockErr
                                GoTo ERR_EXIT
                            ElseIf WLockErr <> 0 Then
                                GoTo ERR_EXIT
                            End If
                        End If

                    Case enmKouSiji.Del
                        '削除
                        If PI_HdList(WCnt).DEN_NO = 999999999 Then
                            '一括税の削除
                            WLockErr = Me.DeleteOneDenpyo_IkkatuZei(PI_HdList(WCnt), PI_MntYmd, False, PO_ErrMsg, True)
                            ' For deletes, the same pass-through of -150 and -100 applies, and any
                            ' other failure returns -255.
                            If WLockErr = -150 OrElse WLockErr = -100 Then
                                WRtn = WLockErr
                                GoTo ERR_EXIT
                            ElseIf WLockErr <> 0 Then
                                GoTo ERR_EXIT
                            End If
                        Else
                            '明細税の削除
                            WLockErr = Me.DeleteOneDenpyo(PI_HdList(WCnt), PI_MntYmd, False, PO_ErrMsg, PI_AutoUpdate_HtuNyuukaFl)
                            ' Ends the loop at the first failed plain delete, keeping a -150 or
                            ' -100 code when one is returned.
                            If WLockErr = -150 OrElse WLockErr = -100 Then
                                WRtn = WLockErr
                                GoTo ERR_EXIT
                            ElseIf WLockErr <> 0 Then
                                GoTo ERR_EXIT
                            End If
                        End If

                End Select

            Next

            ' The commit comes only after every item has succeeded. Clearing WBeginTrd afterwards
            ' stops the Finally block from rolling back the committed work.
            If PI_CanCommit Then
                m_Com01.Commit()
                WBeginTrd = False
            End If

            ' The Finally block still runs on this return but skips the rollback, because
            ' WBeginTrd is now False.
            Return 0

ERR_EXIT:

            ' Returning from inside the Try still runs the Finally block, which rolls back
            ' everything written in this call when the transaction was opened here.
            Return WRtn

        Catch ex As Exception
            ' A StackTrace created here has this method as frame 0, so the message adds the
            ' exception text, a blank line, then the type and name of this method rather than of
            ' the place the exception was raised.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) &
                        sf.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) &
                        sf.GetMethod.Name
        Finally
            ' Reaching this point with the flag still True means the method is leaving through
            ' ERR_EXIT or an exception, so the work done under this call's transaction is rolled
            ' back.
            If PI_CanCommit AndAlso WBeginTrd Then
                '何かのエラーで抜けた場合はトランザク内容を戻す
                m_Com01.RollBack()
                WBeginTrd = False
            End If
        End Try

        ' Reached after Exit Try or after a caught exception, returning -255 unless a specific
        ' code was stored before the exception was thrown.
        Return WRtn

    End Function
#End Region
#End Region

End Class
