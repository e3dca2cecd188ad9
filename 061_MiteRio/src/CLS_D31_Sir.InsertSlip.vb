' Adds one purchase slip (a header and its body lines) to the database, with one routine for
' ordinary slips and one for the slip whose DEN_NO is 999999999, which the messages call the
' lump-sum consumption tax slip. Each routine validates its input and checks the slip date against
' the configured input range. It then opens a transaction if asked and takes a new DATA_NO from
' FK01.FK01_GetSaiban. After locking the rows it depends on, it inserts the header, the body rows
' and the R21/R22 tables, optionally rebuilds the settlement schedule, writes history logs and
' commits. The result starts at -255, so any early exit reports failure unless -100 or -150 was
' set. The Finally block rolls back any transaction opened here and not yet committed.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Runtime.InteropServices.Marshal
Imports FSKK02

Partial Public Class CLS_D31_Sir

#Region " 【OPEN型プロパティ】----------------------------------------------"
#Region " InsertOneDenpyo / InsertOneDenpyo（伝票を１件追加） --------"
    ''' <summary>
    ''' 伝票を１件追加
    ''' </summary>
    ''' <param name="PI_HdStruct">伝票構造体</param>
    ''' <param name="PI_CanCommit">トランザクション</param>
    ''' <param name="PI_MntYmd">処理年月日</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <param name="PO_SaiWrnMsg">採番警告メッセージ</param>
    ''' <param name="PI_AutoUpdate_HtuNyuukaFl">仕入ボディを追加した時に、“発注明細の入荷済区分フラグ”の更新を自動的に行うかどうかを指定します。</param>
    ''' <returns>
    ''' 　全ての処理が正常だった場合は「0」を、
    ''' 仕入先ＣＤが見つからなかった場合は「-100」を、
    ''' ロックで失敗した場合は「-150」を返します。
    ''' </returns>
    ''' <remarks></remarks>
    Public Function InsertOneDenpyo( _
            ByRef PI_HdStruct As gtypSirHd, _
            ByVal PI_MntYmd As String, _
            ByVal PI_CanCommit As Boolean, _
            ByRef PO_ErrMsg As String, _
            ByRef PO_SaiWrnMsg As String, _
            Optional ByVal PI_AutoUpdate_HtuNyuukaFl As Boolean = True _
        ) As Integer

        ' Receives the numbering method, DATA_NO, DEN_NO and range bounds from FK01_GetSaiban;
        ' MAX_NO is read again after commit for the exhaustion warning.
        Dim Saiban As typSaiban
        ' Highest existing arrival number for an order line; the new D23 row uses this value plus
        ' one.
        Dim NyuukaNoMax As Integer
        ' Stays -255 on every early exit or exception; only -100 and -150 from the lock and list
        ' steps are passed through, and 0 is set only at the very end.
        Dim rr As Integer = -255
        Dim r As Integer
        ' True only between a successful BeginTrans and Commit, so Finally rolls back exactly the
        ' transactions this call still owns.
        Dim AnyTran As Boolean = False
        Dim bdStruct As New gtypSirBd() '仕入ボディ

        'HtuUpdList は、発注ヘッダを更新する構造体のリスト
        Dim HtuUpdList As New List(Of typHtuUpd)

        ' Every failure path leaves its reason in PO_ErrMsg and simply exits; cleanup is left to
        ' Finally.
        Try
            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""

            ' A DEN_NO of 999999999 belongs to InsertOneDenpyo_IkkatuZei, so the call is refused
            ' before any database work and returns -255.
            If PI_HdStruct.DEN_NO = 999999999 Then
                PO_ErrMsg = "支払時一括消費税伝票の追加処理をこの関数で行うことはできません。" & vbCrLf & _
                            "InsertOneDenpyo_IkkatuZei関数の方を利用してください。" & vbCrLf & _
                            "（PI_HdStruct.DEN_NO = '" & PI_HdStruct.DEN_NO & "'）" & vbCrLf
                PO_ErrMsg &= vbCrLf & "<CLS_D31_Sir.InsertOneDenpyo関数>"
                Exit Function
            End If

            'PI_HdStruct.Bdの中で、加算しなければならない発注上のデータ（発注ヘッダ）をリストアップ
            r = MakeHtuUpdList(enmKouSiji.Add, PI_HdStruct, HtuUpdList, PO_ErrMsg)
            ' The order-header list is built before any writes; a -100 from it is passed through,
            ' and every other nonzero code becomes -255.
            If r <> 0 Then
                If r = -100 Then
                    rr = -100
                End If
                Exit Function
            End If

            'ボディのチェック
            For iBd As Integer = 0 To PI_HdStruct.Bd.Count - 1
                ' The first pass only validates the body lines so that a bad line stops the call
                ' before the transaction or any insert starts.
                bdStruct = PI_HdStruct.Bd(iBd)
                Select Case bdStruct.KousinSiji
                    Case enmKouSiji.Add     '加算の場合

                        ' Rule: JDATA_NO and JYU_NO must be both set or both empty, and when both
                        ' are empty JMEI_SEQ must be 0. For example, JDATA_NO=5 with JYU_NO=""
                        ' falls to Else and fails, and 0/""/JMEI_SEQ=3 also fails.
                        Dim myFlg As Boolean = False
                        If bdStruct.JDATA_NO <> 0 And bdStruct.JYU_NO.Trim <> "" Then
                            '発注ありだと双方とも０以外
                        ElseIf bdStruct.JDATA_NO = 0 And bdStruct.JYU_NO.Trim = "" Then
                            '発注無しなのに
                            If bdStruct.JMEI_SEQ <> 0 Then
                                '発注明細SEQだけは0以外ならエラー扱い
                                myFlg = True
                            End If
                        Else
                            myFlg = True
                        End If

                        If myFlg Then
                            PO_ErrMsg = "仕入ボディ更新用構造体の設定に矛盾があります。" & vbCrLf & _
                                        "（PI_HdStruct.Bd(" & iBd & ").JDATA_NO = " & bdStruct.JDATA_NO & "、" & _
                                            "PI_HdStruct.Bd(" & iBd & ").JYU_NO = '" & bdStruct.JYU_NO & "'" & vbCrLf & _
                                        "　PI_HdStruct.Bd(" & iBd & ").JMEI_SEQ = " & bdStruct.JMEI_SEQ & "）" & vbCrLf
                            PO_ErrMsg &= vbCrLf & "<CLS_D31_Sir.InsertOneDenpyo関数>"
                            Exit Function
                        End If
                End Select
            Next

            'Hd Addition
            '----------------
            '入力年月日の範囲を制限
            If Trim(FK01.gunyINP_MIN_YMD) <> "" Then
                ' Dates are compared as strings, so the order is correct only when both values use
                ' the same fixed-width year-month-day digits; an empty limit skips its check.
                If FK01.gunyINP_MIN_YMD > PI_HdStruct.DEN_YMD Then
                    PO_ErrMsg = _
                            "仕入日には、入力可能年月日自(" & _
                            Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & _
                            ")以降の日付のみ入力可能です。"
                    Exit Function
                End If
            End If
            If Trim(FK01.gunyINP_MAX_YMD) <> "" Then
                ' Same rule for the upper bound; a slip dated exactly on either limit is accepted.
                If PI_HdStruct.DEN_YMD > FK01.gunyINP_MAX_YMD Then
                    PO_ErrMsg = _
                            "仕入日には、入力可能年月日至(" & _
                            Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & _
                            ")以下の日付のみ入力可能です。"
                    Exit Function
                End If
            End If

            ' When PI_CanCommit is False the caller owns the transaction, and this function never
            ' begins, commits or rolls back.
            If PI_CanCommit Then
                If m_Com01.BeginTrans <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                ' Set only after BeginTrans succeeds, so Finally never rolls back a transaction
                ' that was not started.
                AnyTran = True
            End If

            '採番を取得し，PI_HdStruct.DATA_NOにも設定
            r = FK01.FK01_GetSaiban _
                        (True, _
                         "1", _
                         PI_HdStruct.DEN_YMD, _
                         Saiban.SAIBANHOU, _
                         Saiban.DATA_NO, _
                         Saiban.DEN_NO, _
                         PO_ErrMsg, _
                         Saiban.MIN_NO, _
                         Saiban.MAX_NO)
            ' From here on a failure exits with the transaction open, and Finally rolls it back.
            If r <> 0 Then
                Exit Function
            End If
            ' DATA_NO is fixed before any insert because every later row is keyed by
            ' PI_HdStruct.DATA_NO; the change is visible to the caller through ByRef.
            PI_HdStruct.DATA_NO = Saiban.DATA_NO

            ' Under genmSaibanHou.Nyuryoku the DEN_NO supplied by the caller is kept; under any
            ' other method it is replaced by the numbered value.
            If Saiban.SAIBANHOU <> FKDef.genmSaibanHou.Nyuryoku Then
                PI_HdStruct.DEN_NO = Saiban.DEN_NO
            End If

            'HdAddによる発注上の更新を行う
            For u As Integer = 0 To HtuUpdList.Count - 1
                ' Each order header is locked with its CNTER before it is updated. A -100 or -150
                ' is returned as is, and any other nonzero code trips Debug.Assert and returns
                ' -255.
                r = Lock_D21_HTU_HD _
                        (PI_HdStruct.KAISYA_CD, _
                         HtuUpdList(u).HDATA_NO, _
                         PO_ErrMsg, _
                         HtuUpdList(u).CNTER)
                Select Case r
                    Case -100, -150
                        rr = r
                        Exit Function
                    Case 0
                        r = Update_D21_HTU_HD(PI_HdStruct.KAISYA_CD, HtuUpdList(u).HDATA_NO, PO_ErrMsg)
                        If r <> 0 Then
                            Exit Function
                        End If
                    Case Else
                        Debug.Assert(False)
                        Exit Function
                End Select
            Next

            '仕入先ロック
            r = Lock_M42_SIRSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.SIRSK_CD, PO_ErrMsg, PI_HdStruct.CNTER_Sir)
            ' The supplier lock uses CNTER_Sir; -100 and -150 match the documented not-found and
            ' lock-failure results.
            Select Case r
                Case -150, -100
                    rr = r
                    Exit Function
                Case 0
                    'OK

                Case Else
                    Debug.Assert(False)
                    Exit Function
            End Select

            ' The header goes in after all locks succeed and before the body rows that share its
            ' DATA_NO.
            r = Insert_D31_SIR_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg)
            If r <> 0 Then
                Exit Function
            End If

            'ボディの追加
            For iBd As Integer = 0 To PI_HdStruct.Bd.Count - 1
                ' The second pass inserts only the Add lines that the first pass validated; lines
                ' with any other KousinSiji are skipped.
                bdStruct = PI_HdStruct.Bd(iBd)
                Select Case bdStruct.KousinSiji
                    Case enmKouSiji.Add     '加算の場合
                        ' "仕入ボディ" 追加処理
                        If True Then
                            ' 通常行 追加処理
                            r = Insert_D32_SIR_BD_NrmLine _
                                    (PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_HdStruct.Bd(iBd), PI_MntYmd, PO_ErrMsg)
                            If r <> 0 Then
                                Exit Function
                            End If

                            ' 通常行 下位行追加処理
                            Select Case bdStruct.KihonLine.KousinSiji
                                ' The subordinate KihonLine row is inserted only when its own
                                ' KousinSiji is Add, independent of the normal line it belongs to.
                                Case enmKouSiji.Add     '加算の場合は下位行も加算
                                    r = Insert_D32_SIR_BD_SubLine( _
                                            PI_HdStruct.KAISYA_CD, _
                                            PI_HdStruct.DATA_NO, _
                                            bdStruct, _
                                            FKDef.genmGyoSyuFl.KihonLine, _
                                            bdStruct.KihonLine, _
                                            PI_MntYmd, _
                                            PO_ErrMsg)
                                    If r <> 0 Then
                                        Exit Function
                                    End If
                            End Select

                            ' 通常行 発注入荷データ追加処理（発注明細SEQがｾｯﾄされていれば行う）
                            If bdStruct.HMEI_SEQ > 0 Then
                                'D23_HTU_NYUUKA へのIN用入荷No（HNYUUKA_NO）を採番
                                r = GetNyuukaNoMax _
                                        (PI_HdStruct.KAISYA_CD, _
                                         bdStruct.HDATA_NO, _
                                         bdStruct.HMEI_SEQ, _
                                         NyuukaNoMax, _
                                         0, _
                                         PO_ErrMsg _
                                         )
                                ' GetNyuukaNoMax runs only when HMEI_SEQ > 0; if it reports 2, the
                                ' arrival row below is numbered 3.
                                If r <> 0 Then
                                    Exit Function
                                End If
                                ' The D22 arrival flag is written from bdStruct.NYUUKA_FL only
                                ' when PI_AutoUpdate_HtuNyuukaFl is True, its default. The D23
                                ' arrival row is inserted either way.
                                If PI_AutoUpdate_HtuNyuukaFl = True Then
                                    'D22_HTU_BD の「入荷済K」更新（NYUUKA_FLをセット）
                                    r = Update_D22_HTU_BD _
                                            (PI_HdStruct.KAISYA_CD, _
                                             bdStruct.HDATA_NO, _
                                             bdStruct.HMEI_SEQ, _
                                             bdStruct.NYUUKA_FL, _
                                             PI_MntYmd, _
                                             PO_ErrMsg)
                                    If r <> 0 Then
                                        Exit Function
                                    End If
                                End If

                                'D23_HTU_NYUUKA に入荷データを追加
                                r = Insert_D23_HTU_NYUUKA _
                                              (PI_HdStruct.KAISYA_CD, _
                                               bdStruct.HDATA_NO, bdStruct.HTU_NO, bdStruct.HMEI_SEQ, NyuukaNoMax + 1, _
                                               PI_HdStruct.DATA_NO, bdStruct.MEI_SEQ, _
                                               bdStruct.SUR, bdStruct.KIN, _
                                               PI_MntYmd, PO_ErrMsg _
                                              )
                                ' The arrival row ties the order line (HDATA_NO, HTU_NO, HMEI_SEQ)
                                ' to this slip line (DATA_NO, MEI_SEQ) with its quantity SUR and
                                ' amount KIN.
                                If r <> 0 Then
                                    Exit Function
                                End If
                            End If ' 通常行 発注入荷データ追加処理 終り
                        End If
                End Select
            Next

            ' R21_SIRSHA TBL 追加
            r = Insert_R21_SIRSHA _
                    (PI_HdStruct.KAISYA_CD, _
                     PI_HdStruct.DATA_NO, _
                     PI_MntYmd, _
                     PO_ErrMsg)
            ' R21 and R22 receive only KAISYA_CD and DATA_NO, and they run only after the header
            ' and every body row are inserted.
            If r <> 0 Then
                Exit Function
            End If

            ' R22_SIHA TBL 追加
            r = Insert_R22_SIHA _
                    (PI_HdStruct.KAISYA_CD, _
                     PI_HdStruct.DATA_NO, _
                     PI_MntYmd, _
                     PO_ErrMsg)
            If r <> 0 Then
                Exit Function
            End If

            ' 倉庫品 追加
            r = Insert_R31_SOUKO_HIN _
                    (PI_HdStruct.KAISYA_CD, _
                     PI_HdStruct.DATA_NO, _
                     PI_MntYmd, _
                     PO_ErrMsg)
            ' The R31 insert is made only for ordinary slips; InsertOneDenpyo_IkkatuZei has no
            ' such step.
            If r <> 0 Then
                Exit Function
            End If

            ' 決済予定データを再作成する
            If PI_HdStruct.AutoMake_KesaiYoteiData = enmAutoMakeKesaiYotei.ReMake Then
                ' Runs only when AutoMake_KesaiYoteiData is ReMake, using the totals and
                ' KaisyuMstRec already carried in the header structure.
                r = InsertKesaiYoteiDataToDB(PI_HdStruct.KAISYA_CD, PI_HdStruct.SIHSK_CD, PI_HdStruct.SIME_YMD, _
                                             PI_HdStruct.GokeiKin_for_KesaiYoteiData, PI_HdStruct.UtiKaikKin_for_KesaiYoteiData, PI_HdStruct.UtiMihaKin_for_KesaiYoteiData, _
                                             PI_HdStruct.KaisyuMstRec, PI_MntYmd, False, PO_ErrMsg, PI_HdStruct.DATA_NO)
                If r <> 0 Then
                    Exit Function
                End If
            End If

            ' History is written only when gunyRIREKI_KBN is Yes, as a header log followed by logs
            ' for all body rows, both marked genmLogKbn.Insert.
            If FK01.gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then

                'DR31_SIR_HD_LOG TBL履歴追加
                r = Insert_DR31_SIR_HD_LOG _
                        (PI_HdStruct.KAISYA_CD, _
                         PI_HdStruct.DATA_NO, _
                         FKDef.genmLogKbn.Insert, _
                         PI_MntYmd, _
                         PO_ErrMsg)
                If r <> 0 Then
                    Exit Function
                End If

                'DR32_SIR_BD_LOG    TBL履歴追加
                r = Insert_DR32_SIR_BD_LOG_All _
                        (PI_HdStruct.KAISYA_CD, _
                         PI_HdStruct.DATA_NO, _
                         FKDef.genmLogKbn.Insert, _
                         PI_MntYmd, _
                         PO_ErrMsg)
                If r <> 0 Then
                    Exit Function
                End If
            End If

            ' AnyTran is cleared right after Commit so that Finally does not roll back the
            ' committed work.
            If PI_CanCommit Then
                m_Com01.Commit()
                AnyTran = False
            End If

            ' The warning is built after commit and never changes the result. A MAX_NO of 0 skips
            ' it. For example, MAX_NO=999,999,999 and DATA_NO=960,000,000 leave 39,999,999, which
            ' is below 50,000,000 and triggers the warning.
            If Saiban.MAX_NO <> 0 Then
                If Saiban.MAX_NO - Saiban.DATA_NO < 50000000 Then
                    PO_SaiWrnMsg = _
                            "*** 警告 ***" & vbCrLf & vbCrLf & _
                            "伝票分類＝仕入のデータNoが、" & vbCrLf & _
                            "あと " & Format(Saiban.MAX_NO - Saiban.DATA_NO, "#,##0") & " 件で採番範囲の上限に達します。" & vbCrLf & _
                            vbCrLf & _
                            "システム担当者に連絡して下さい。"
                End If
            End If

            ' Reached only when every step returned 0.
            rr = 0

        Catch ex As Exception

            ' Frame 0 of a new StackTrace is this method, so the message names CLS_D31_Sir and
            ' this function, not the frame that threw; rr stays -255.
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name

        Finally
            ' Covers both early exits and exceptions: an open transaction that this call owns is
            ' rolled back.
            If PI_CanCommit Then
                If AnyTran Then
                    m_Com01.RollBack()
                    AnyTran = False
                End If
            End If
        End Try

        ' Returns 0, -100, -150 or -255; PO_ErrMsg holds the reason for every nonzero result.
        InsertOneDenpyo = rr

    End Function
#End Region

#Region " InsertOneDenpyo_IkkatuZei（一括消費税伝票を１件追加） --------"
    ''' <summary>
    ''' 一括消費税伝票を１件追加
    ''' </summary>
    ''' <param name="PI_HdStruct">伝票構造体</param>
    ''' <param name="PI_CanCommit">トランザクション</param>
    ''' <param name="PI_MntYmd">処理年月日</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <param name="PO_SaiWrnMsg">採番警告メッセージ</param>
    ''' <param name="PI_NeedSirskLock">仕入先ロックを必要とする場合は"True"</param>
    ''' <returns>
    ''' 　全ての処理が正常だった場合は「0」を、
    ''' 仕入先ＣＤが見つからなかった場合は「-100」を、
    ''' ロックで失敗した場合は「-150」を返します。
    ''' </returns>
    ''' <remarks></remarks>
    Public Function InsertOneDenpyo_IkkatuZei( _
            ByRef PI_HdStruct As gtypSirHd, _
            ByVal PI_MntYmd As String, _
            ByVal PI_CanCommit As Boolean, _
            ByRef PO_ErrMsg As String, _
            ByRef PO_SaiWrnMsg As String, _
            Optional ByVal PI_NeedSirskLock As Boolean = True _
        ) As Integer

        ' Same locals as InsertOneDenpyo, without the order-update list and arrival numbering,
        ' which this slip type never uses.
        Dim Saiban As typSaiban
        Dim rr As Integer = -255
        Dim r As Integer
        Dim AnyTran As Boolean = False

        Try
            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""
            ' The mirror of the check in InsertOneDenpyo: only the DEN_NO 999999999 slip is
            ' accepted here, and any other slip exits with -255.
            If PI_HdStruct.DEN_NO <> 999999999 Then
                PO_ErrMsg = "通常伝票の追加処理をこの関数で行うことはできません。" & vbCrLf & _
                            "InsertOneDenpyo関数の方を利用してください。" & vbCrLf & _
                            "（PI_HdStruct.DEN_NO = '" & PI_HdStruct.DEN_NO & "'）" & vbCrLf
                PO_ErrMsg &= vbCrLf & "<CLS_D31_Sir.InsertOneDenpyo_IkkatuZei関数>"
                Exit Function
            End If

            ' At least one body line is required; an empty list exits before the transaction
            ' starts.
            If PI_HdStruct.Bd.Count < 1 Then
                PO_ErrMsg = "ボディのリストの件数が不正です。" & vbCrLf & _
                            "（PI_HdStruct.Bd.Count = " & PI_HdStruct.Bd.Count & "'）" & vbCrLf
                PO_ErrMsg &= vbCrLf & "<CLS_D31_Sir.InsertOneDenpyo_IkkatuZei関数>"
                Exit Function
            End If

            'Hd Addition
            '----------------
            '入力年月日の範囲を制限
            If Trim(FK01.gunyINP_MIN_YMD) <> "" Then
                ' The same input-date range rule as for ordinary slips, compared as strings.
                If FK01.gunyINP_MIN_YMD > PI_HdStruct.DEN_YMD Then
                    PO_ErrMsg = _
                            "仕入日には、入力可能年月日自(" & _
                            Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & _
                            ")以降の日付のみ入力可能です。"
                    Exit Function
                End If
            End If
            If Trim(FK01.gunyINP_MAX_YMD) <> "" Then
                If PI_HdStruct.DEN_YMD > FK01.gunyINP_MAX_YMD Then
                    PO_ErrMsg = _
                            "仕入日には、入力可能年月日至(" & _
                            Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & _
                            ")以下の日付のみ入力可能です。"
                    Exit Function
                End If
            End If

            ' Transaction ownership follows the same rule as InsertOneDenpyo: open only when
            ' PI_CanCommit is True.
            If PI_CanCommit Then
                If m_Com01.BeginTrans <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                AnyTran = True
            End If

            '採番を取得し，PI_HdStruct.DATA_NOにも設定
            r = FK01.FK01_GetSaiban _
                        (True, _
                         "1", _
                         PI_HdStruct.DEN_YMD, _
                         Saiban.SAIBANHOU, _
                         Saiban.DATA_NO, _
                         Saiban.DEN_NO, _
                         PO_ErrMsg, _
                         Saiban.MIN_NO, _
                         Saiban.MAX_NO)
            If r <> 0 Then
                Exit Function
            End If
            ' Only DATA_NO is taken from the numbering; DEN_NO is never replaced, so it stays
            ' 999999999 whatever the numbering method.
            PI_HdStruct.DATA_NO = Saiban.DATA_NO

            '仕入先ロック
            If PI_NeedSirskLock Then
                ' The supplier lock is skipped when PI_NeedSirskLock is False; otherwise -100 and
                ' -150 are returned as in InsertOneDenpyo.
                r = Lock_M42_SIRSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.SIRSK_CD, PO_ErrMsg, PI_HdStruct.CNTER_Sir)
                Select Case r
                    Case -150, -100
                        rr = r
                        Exit Function
                    Case 0
                        'OK

                    Case Else
                        Debug.Assert(False)
                        Exit Function
                End Select
            End If

            ' The header is inserted after the optional lock; no order headers are locked or
            ' updated for this slip type.
            r = Insert_D31_SIR_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg)
            If r <> 0 Then
                Exit Function
            End If


            'ボディの追加
            If PI_HdStruct.Bd.Count > 0 Then
                ' Every body line is inserted whatever its KousinSiji, with no KihonLine sub-row
                ' and no order arrival data.
                For iBd As Integer = 0 To PI_HdStruct.Bd.Count - 1
                    r = Insert_D32_SIR_BD_NrmLine _
                            (PI_HdStruct.KAISYA_CD, _
                             PI_HdStruct.DATA_NO, _
                             PI_HdStruct.Bd(iBd), _
                             PI_MntYmd, _
                             PO_ErrMsg)
                    If r <> 0 Then
                        Exit Function
                    End If
                Next
            End If

            If r <> 0 Then
                Exit Function
            End If

            ' R21_SIRSHA TBL 追加
            r = Insert_R21_SIRSHA _
                    (PI_HdStruct.KAISYA_CD, _
                     PI_HdStruct.DATA_NO, _
                     PI_MntYmd, _
                     PO_ErrMsg)
            ' R21 and R22 follow the body rows, as in the ordinary path.
            If r <> 0 Then
                Exit Function
            End If

            ' R22_SIHA TBL 追加
            r = Insert_R22_SIHA _
                    (PI_HdStruct.KAISYA_CD, _
                     PI_HdStruct.DATA_NO, _
                     PI_MntYmd, _
                     PO_ErrMsg)
            If r <> 0 Then
                Exit Function
            End If

            ' 決済予定データを再作成する
            If PI_HdStruct.AutoMake_KesaiYoteiData = enmAutoMakeKesaiYotei.ReMake Then
                ' The settlement schedule is rebuilt under the same ReMake condition and with the
                ' same arguments as for ordinary slips.
                r = InsertKesaiYoteiDataToDB(PI_HdStruct.KAISYA_CD, PI_HdStruct.SIHSK_CD, PI_HdStruct.SIME_YMD, _
                                             PI_HdStruct.GokeiKin_for_KesaiYoteiData, PI_HdStruct.UtiKaikKin_for_KesaiYoteiData, PI_HdStruct.UtiMihaKin_for_KesaiYoteiData, _
                                             PI_HdStruct.KaisyuMstRec, PI_MntYmd, False, PO_ErrMsg, PI_HdStruct.DATA_NO)
                If r <> 0 Then
                    Exit Function
                End If
            End If

            ' History logging depends on the same gunyRIREKI_KBN switch.
            If FK01.gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then

                'DR31_SIR_HD_LOG TBL履歴追加
                r = Insert_DR31_SIR_HD_LOG _
                        (PI_HdStruct.KAISYA_CD, _
                         PI_HdStruct.DATA_NO, _
                         FKDef.genmLogKbn.Insert, _
                         PI_MntYmd, _
                         PO_ErrMsg)
                If r <> 0 Then
                    Exit Function
                End If

                'DR32_SIR_BD_LOG    TBL履歴追加
                r = Insert_DR32_SIR_BD_LOG_All _
                        (PI_HdStruct.KAISYA_CD, _
                         PI_HdStruct.DATA_NO, _
                         FKDef.genmLogKbn.Insert, _
                         PI_MntYmd, _
                         PO_ErrMsg)
                If r <> 0 Then
                    Exit Function
                End If
            End If

            ' Commit clears AnyTran so that Finally leaves the committed work in place.
            If PI_CanCommit Then
                m_Com01.Commit()
                AnyTran = False
            End If

            ' The same post-commit range warning: it appears when fewer than 50,000,000 numbers
            ' remain below a nonzero MAX_NO.
            If Saiban.MAX_NO <> 0 Then
                If Saiban.MAX_NO - Saiban.DATA_NO < 50000000 Then
                    PO_SaiWrnMsg = _
                            "*** 警告 ***" & vbCrLf & vbCrLf & _
                            "伝票分類＝仕入のデータNoが、" & vbCrLf & _
                            "あと " & Format(Saiban.MAX_NO - Saiban.DATA_NO, "#,##0") & " 件で採番範囲の上限に達します。" & vbCrLf & _
                            vbCrLf & _
                            "システム担当者に連絡して下さい。"
                End If
            End If

            ' Success is reported only after every step returned 0.
            rr = 0

        Catch ex As Exception

            ' The caught exception is reported together with this class and method name, and the
            ' result stays -255.
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name

        Finally
            ' Rolls back only a transaction this call opened and did not commit.
            If PI_CanCommit Then
                If AnyTran Then
                    m_Com01.RollBack()
                    AnyTran = False
                End If
            End If
        End Try

        ' The return codes carry the same meaning as in InsertOneDenpyo.
        InsertOneDenpyo_IkkatuZei = rr

    End Function
#End Region
#End Region

#Region " 【OPEN型ファンクション】----------------------------------------------"
#End Region

#Region " 【CLOSE型ファンクション】----------------------------------------------"
#End Region

End Class
