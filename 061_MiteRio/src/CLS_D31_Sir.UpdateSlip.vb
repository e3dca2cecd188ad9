' Writes one purchase slip, its header and body rows, to the database. UpdateOneDenpyo handles
' ordinary slips and UpdateOneDenpyo_IkkatuZei handles slips whose DEN_NO is 999999999, and each
' rejects the other kind. Both validate input first, open a transaction only when PI_CanCommit is
' True, and take row locks before writing. They then delete the R21/R22 rows (and R31 for ordinary
' slips), write the body rows, and rebuild the deleted rows afterwards. R23 rows and history logs
' are written last, only when their settings ask for them. The result is 0 on success, -100 or
' -150 passed up from helpers, and -255 for any other failure, with PO_ErrMsg holding the reason.
Option Strict On
Option Explicit On

Partial Public Class CLS_D31_Sir

    ''' <summary>
    ''' 1伝票の情報を全てDBに反映する。 （消費税集計コードの自動打ち出し処理（仕入ヘッダ又はボディの消費税集計コードが未設定の場合に行う）も行う。）
    ''' </summary>
    ''' <param name="PI_HdStruct">ヘッダ構造体 ※ 参照型（ByRef）のため注意</param>
    ''' <param name="PI_MntYmd">[in] 今回の伝票登録・更新処理の年月日（例 "2017/01/10"）</param>
    ''' <param name="PI_CanCommit">[in] Commitするか否か（例 True：自分でCommitする。   False：呼び出し元でCommitを行う（ロールバックは自分で行う）。</param>
    ''' <param name="PO_ErrMsg">[Out] エラーメメッセージ</param>
    ''' <param name="PI_AutoUpdate_HtuNyuukaFl">[In] 省略可（省略時はTrueと見なす）  対応するボディ行に発透データあり時、入荷フラグを勝手に更新するか否か。</param>
    ''' <returns>正常終了の場合、0を返す。</returns>
    Public Function UpdateOneDenpyo(ByRef PI_HdStruct As gtypSirHd, ByVal PI_MntYmd As String, ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String, Optional ByVal PI_AutoUpdate_HtuNyuukaFl As Boolean = True) As Integer

        ' Starts at -255 so that the Catch path and every Exit Function without an explicit
        ' assignment report a generic failure; only the final step sets 0.
        UpdateOneDenpyo = -255

        Dim WK_ErrSyoriNm As String  '各種テーブルUpdate処理を行う関数の内、エラーとなった関数名
        Dim WK_Ret As Integer

        Dim WK_UpdateCount As Integer
        ' True only while this method owns an open transaction; Finally reads it to decide whether
        ' to roll back, so it must be cleared right after Commit.
        Dim WK_Trans As Boolean = False

        Dim WK_HtuBd As gtypSirBd = New gtypSirBd

        ' Filled by MakeHtuUpdList with the order headers (HDATA_NO and CNTER) this slip touches;
        ' each entry is locked and updated before the slip itself.
        Dim WK_ListHtuUpd As New List(Of typHtuUpd)

        Try
            PO_ErrMsg = ""

            ' 999999999 marks a lump-sum tax slip; UpdateOneDenpyo_IkkatuZei makes the opposite
            ' check, so each slip is accepted by exactly one of the two methods.
            If PI_HdStruct.DEN_NO = 999999999 Then
                PO_ErrMsg = _
                    "支払時一括消費税伝票の更新処理をこの関数で行うことはできません。" & vbCrLf & _
                    "UpdateOneDenpyo_IkkatuZei関数の方を利用してください。" & vbCrLf & _
                    "（PI_HdStruct.DATA_NO = " & PI_HdStruct.DATA_NO & "、" & _
                    "PI_HdStruct.DEN_NO = '" & PI_HdStruct.DEN_NO & "'）" & vbCrLf & _
                    vbCrLf & "<CLS_D31_Sir.UpdateOneDenpyo関数>"
                Exit Function
            End If

            WK_ErrSyoriNm = "MakeHtuUpdList"
            ' Runs before any transaction or lock exists, so a failure here needs no rollback;
            ' -100 is passed through, and every other non-zero result becomes -255.
            WK_Ret = MakeHtuUpdList(enmKouSiji.Upd, PI_HdStruct, WK_ListHtuUpd, PO_ErrMsg)
            If WK_Ret <> 0 Then
                If WK_Ret = -100 Then
                    UpdateOneDenpyo = -100
                End If

                Exit Function
            End If


            Dim I As Integer  '汎用カウンタ（ボディ構造体の件数分ループするために使用）

            ' Check-only pass over the Add and Upd rows, so that an inconsistent body is reported
            ' before anything is written; Del rows are not checked.
            For I = 0 To PI_HdStruct.Bd.Count - 1

                ' エラー発生の原因追究用として記述。
                Select Case PI_HdStruct.Bd(I).KousinSiji
                    Case enmKouSiji.Add, enmKouSiji.Upd
                        ' A row passes only when JDATA_NO and JYU_NO are both set, or when
                        ' JDATA_NO is 0, JYU_NO is blank and JMEI_SEQ is 0. For example, JDATA_NO
                        ' = 5 with JYU_NO = "" fails, and so does JDATA_NO = 0, JYU_NO = "" with
                        ' JMEI_SEQ = 3.
                        If Not ((PI_HdStruct.Bd(I).JDATA_NO <> 0 And PI_HdStruct.Bd(I).JYU_NO.Trim <> "") OrElse _
                            (PI_HdStruct.Bd(I).JDATA_NO = 0 And PI_HdStruct.Bd(I).JYU_NO.Trim = "" AndAlso PI_HdStruct.Bd(I).JMEI_SEQ = 0)) Then

                            PO_ErrMsg = _
                                "仕入ボディ更新用構造体の設定に矛盾があります。" & vbCrLf & _
                                "（PI_HdStruct.Bd(" & I & ").JDATA_NO = " & PI_HdStruct.Bd(I).JDATA_NO & "、" & _
                                "PI_HdStruct.Bd(" & I & ").JYU_NO = '" & PI_HdStruct.Bd(I).JYU_NO & "'" & vbCrLf & _
                                "　PI_HdStruct.Bd(" & I & ").JMEI_SEQ = " & PI_HdStruct.Bd(I).JMEI_SEQ & "）" & vbCrLf & _
                                vbCrLf & "<CLS_D31_Sir.UpdateOneDenpyo関数>"

                            Exit Function
                        End If
                End Select
            Next

            ' The bounds and DEN_YMD are compared as strings, so the order is right only when both
            ' use the same fixed-width year-month-day layout. With a minimum of "2017/01/10",
            ' "2017/01/09" is rejected and "2017/01/10" passes; a blank bound disables that side
            ' of the check.
            If Trim(FK01.gunyINP_MIN_YMD) <> "" Then            '入力可能年月日自が設定されている場合
                If FK01.gunyINP_MIN_YMD > PI_HdStruct.DEN_YMD Then   '入力可能年月日自以降の年月日しか入力できない
                    PO_ErrMsg = "仕入日には、入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
                    Exit Function
                End If
            End If

            If Trim(FK01.gunyINP_MAX_YMD) <> "" Then            '入力可能年月日至が設定されている場合
                ' The upper bound is inclusive: a DEN_YMD equal to gunyINP_MAX_YMD passes, and
                ' only a later one is rejected.
                If PI_HdStruct.DEN_YMD > FK01.gunyINP_MAX_YMD Then     '入力可能年月日至以前の年月日しか入力できない
                    PO_ErrMsg = "仕入日には、入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"
                    Exit Function
                End If
            End If

            ' With PI_CanCommit False, the caller owns the transaction and this method neither
            ' begins, commits nor rolls back; WK_Trans stays False throughout.
            If PI_CanCommit = True Then
                If m_Com01.BeginTrans() <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                ' Set only after BeginTrans succeeds, so a failed start never leads to a rollback
                ' in Finally.
                WK_Trans = True
            End If

            WK_ErrSyoriNm = "Lock_D21_HTU_HD"
            ' 発注ヘッダテーブルのロック。
            For I = 0 To WK_ListHtuUpd.Count - 1
                ' Each order header is locked against its CNTER and then updated in the same
                ' iteration; all of these run before the supplier and slip header locks below.
                ' -150 and -100 are returned as they are, and other failures as -255.
                WK_Ret = Lock_D21_HTU_HD(PI_HdStruct.KAISYA_CD, WK_ListHtuUpd.Item(I).HDATA_NO, PO_ErrMsg, WK_ListHtuUpd.Item(I).CNTER)
                If WK_Ret = -150 OrElse WK_Ret = -100 Then
                    UpdateOneDenpyo = WK_Ret
                    Exit Function
                ElseIf WK_Ret <> 0 Then
                    Exit Function
                End If

                WK_ErrSyoriNm = "Update_D21_HTU_HD"
                WK_Ret = Update_D21_HTU_HD(PI_HdStruct.KAISYA_CD, WK_ListHtuUpd.Item(I).HDATA_NO, PO_ErrMsg)
                If WK_Ret <> 0 Then
                    Exit Function
                End If
            Next

            '仕入先マスタのロック
            WK_ErrSyoriNm = "Lock_M42_SIRSK"
            ' The supplier master lock is checked against PI_HdStruct.CNTER_Sir, with the same
            ' -150/-100 pass-through as the other locks.
            WK_Ret = Lock_M42_SIRSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.SIRSK_CD, PO_ErrMsg, PI_HdStruct.CNTER_Sir)
            If WK_Ret = -150 OrElse WK_Ret = -100 Then
                UpdateOneDenpyo = WK_Ret
                Exit Function
            ElseIf WK_Ret <> 0 Then
                Exit Function
            End If

            WK_ErrSyoriNm = "Lock_D31_SIR_HD"
            ' The slip header is locked last, just before its own update, using the counter held
            ' in PI_HdStruct.CNTER.
            WK_Ret = Lock_D31_SIR_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.CNTER)

            If WK_Ret = -150 OrElse WK_Ret = -100 Then
                UpdateOneDenpyo = WK_Ret
                Exit Function
            ElseIf WK_Ret <> 0 Then
                Exit Function
            End If

            WK_ErrSyoriNm = "Update_D31_SIR_HD"
            WK_Ret = Update_D31_SIR_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg)
            If WK_Ret <> 0 Then
                Exit Function
            End If

            WK_ErrSyoriNm = "Delete_R21_SIRSHA"
            ' The R21, R22 and R31 rows for this DATA_NO are removed here and rebuilt after the
            ' body loop. Their Insert calls receive only the company code, DATA_NO and date, so
            ' they have to follow the body writes.
            WK_Ret = Delete_R21_SIRSHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, False, PO_ErrMsg)
            If WK_Ret <> 0 Then
                Exit Function
            End If

            WK_ErrSyoriNm = "Delete_R22_SIHA"
            WK_Ret = Delete_R22_SIHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, False, PO_ErrMsg)
            If WK_Ret <> 0 Then
                Exit Function
            End If

            WK_ErrSyoriNm = "Delete_R31_SOUKO_HIN"
            WK_Ret = Delete_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If WK_Ret <> 0 Then
                Exit Function
            End If


            ' Existing R23 rows are removed for any mode except None, but they are recreated
            ' further down only for ReMake, so any other non-None mode leaves this slip without
            ' R23 rows.
            If PI_HdStruct.AutoMake_KesaiYoteiData <> enmAutoMakeKesaiYotei.None Then
                WK_ErrSyoriNm = "Delete_R23_KESAI_YOTEI"
                WK_Ret = Delete_R23_KESAI_YOTEI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
                If WK_Ret <> 0 Then
                    Exit Function
                End If
            End If


            ' Main write pass, dispatched on each row's KousinSiji; rows with any other
            ' instruction are skipped. The first failing call ends the method with -255.
            For I = 0 To PI_HdStruct.Bd.Count - 1
                WK_HtuBd = PI_HdStruct.Bd(I)

                Select Case WK_HtuBd.KousinSiji
                    ' New row: the normal line is inserted first, then its KihonLine sub line, but
                    ' only when that sub line is itself marked Add.
                    Case enmKouSiji.Add
                        WK_ErrSyoriNm = "Insert_D32_SIR_BD_NrmLine"
                        WK_Ret = Insert_D32_SIR_BD_NrmLine(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, WK_HtuBd, PI_MntYmd, PO_ErrMsg)
                        If WK_Ret <> 0 Then
                            Exit Function
                        End If

                        Select Case WK_HtuBd.KihonLine.KousinSiji
                            Case enmKouSiji.Add
                                WK_ErrSyoriNm = "Insert_D32_SIR_BD_SubLine"
                                WK_Ret = Insert_D32_SIR_BD_SubLine(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, WK_HtuBd, FKDef.genmGyoSyuFl.KihonLine, _
                                                                   WK_HtuBd.KihonLine, PI_MntYmd, PO_ErrMsg)
                                If WK_Ret <> 0 Then
                                    Exit Function
                                End If
                        End Select


                        ' 発透データ有の場合、発透入荷回数部の更新と入荷テーブルのインサートを行う。
                        If WK_HtuBd.HMEI_SEQ > 0 Then
                            WK_ErrSyoriNm = "GetNyuukaNoMax"
                            ' GetNyuukaNoMax fills WK_UpdateCount, and the D23 row below is
                            ' numbered WK_UpdateCount + 1; for example, when it yields 2, the new
                            ' arrival is number 3.
                            WK_Ret = GetNyuukaNoMax(PI_HdStruct.KAISYA_CD, WK_HtuBd.HDATA_NO, WK_HtuBd.HMEI_SEQ, WK_UpdateCount, 0, PO_ErrMsg)
                            If WK_Ret <> 0 Then
                                Exit Function
                            End If

                            ' With PI_AutoUpdate_HtuNyuukaFl False, the order body flag is left
                            ' untouched, but the D23 row is still inserted.
                            If PI_AutoUpdate_HtuNyuukaFl = True Then
                                WK_ErrSyoriNm = "Update_D22_HTU_BD"
                                WK_Ret = Update_D22_HTU_BD(PI_HdStruct.KAISYA_CD, WK_HtuBd.HDATA_NO, WK_HtuBd.HMEI_SEQ, WK_HtuBd.NYUUKA_FL, PI_MntYmd, PO_ErrMsg)
                                If WK_Ret <> 0 Then
                                    Exit Function
                                End If
                            End If

                            WK_ErrSyoriNm = "Insert_D23_HTU_NYUUKA"
                            ' Links the order line (HDATA_NO, HTU_NO, HMEI_SEQ) to this slip's
                            ' DATA_NO and MEI_SEQ, carrying the row's SUR and KIN.
                            WK_Ret = Insert_D23_HTU_NYUUKA(PI_HdStruct.KAISYA_CD,
                                                           WK_HtuBd.HDATA_NO,
                                                           WK_HtuBd.HTU_NO,
                                                           WK_HtuBd.HMEI_SEQ,
                                                           WK_UpdateCount + 1,
                                                           PI_HdStruct.DATA_NO,
                                                           WK_HtuBd.MEI_SEQ,
                                                           WK_HtuBd.SUR, WK_HtuBd.KIN,
                                                           PI_MntYmd,
                                                           PO_ErrMsg)

                            If WK_Ret <> 0 Then
                                Exit Function
                            End If
                        End If

                    ' Existing row: the normal line is rewritten from PI_HdStruct.Bd(I). The
                    ' KihonLine sub line is then inserted, updated or deleted according to its own
                    ' KousinSiji, independently of the normal line's instruction.
                    Case enmKouSiji.Upd
                        WK_ErrSyoriNm = "Update_D32_SIR_BD_NrmLine"
                        WK_Ret = Update_D32_SIR_BD_NrmLine(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, _
                                                           PI_HdStruct.Bd(I), PI_MntYmd, PO_ErrMsg)
                        If WK_Ret <> 0 Then
                            Exit Function
                        End If

                        Select Case WK_HtuBd.KihonLine.KousinSiji
                            Case enmKouSiji.Add
                                WK_ErrSyoriNm = "Insert_D32_SIR_BD_SubLine"
                                WK_Ret = Insert_D32_SIR_BD_SubLine(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, WK_HtuBd, FKDef.genmGyoSyuFl.KihonLine, _
                                                                   WK_HtuBd.KihonLine, PI_MntYmd, PO_ErrMsg)
                                If WK_Ret <> 0 Then
                                    Exit Function
                                End If

                            Case enmKouSiji.Upd
                                WK_ErrSyoriNm = "Update_D32_SIR_BD_SubLine"
                                WK_Ret = Update_D32_SIR_BD_SubLine(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, WK_HtuBd, FKDef.genmGyoSyuFl.KihonLine, _
                                                                   WK_HtuBd.KihonLine, PI_MntYmd, PO_ErrMsg)
                                If WK_Ret <> 0 Then
                                    Exit Function
                                End If

                            Case enmKouSiji.Del
                                WK_ErrSyoriNm = "Delete_D32_SIR_BD"
                                WK_Ret = Delete_D32_SIR_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, WK_HtuBd.MEI_SEQ, 1)
                                If WK_Ret <> 0 Then
                                    Exit Function
                                End If
                        End Select

                        ' No new arrival number is taken for an existing row. The D23 row keyed by
                        ' DATA_NO and MEI_SEQ gets the new SUR and KIN, and when auto-update is
                        ' on, the order body flag is set from NYUUKA_FL.
                        If WK_HtuBd.HMEI_SEQ > 0 Then
                            If PI_AutoUpdate_HtuNyuukaFl = True Then
                                WK_ErrSyoriNm = "Update_D22_HTU_BD"
                                WK_Ret = Update_D22_HTU_BD(PI_HdStruct.KAISYA_CD, WK_HtuBd.HDATA_NO, WK_HtuBd.HMEI_SEQ, WK_HtuBd.NYUUKA_FL, PI_MntYmd, PO_ErrMsg)
                                If WK_Ret <> 0 Then
                                    Exit Function
                                End If
                            End If

                            WK_ErrSyoriNm = "Update_D23_HTU_NYUUKA"
                            WK_Ret = Update_D23_HTU_NYUUKA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO,
                                                           WK_HtuBd.MEI_SEQ, WK_HtuBd.SUR, WK_HtuBd.KIN,
                                                           PI_MntYmd, PO_ErrMsg)

                            If WK_Ret <> 0 Then
                                Exit Function
                            End If
                        End If

                    ' Deleted row: the body row goes first, then its order arrival data and its
                    ' D36 rows for the same MEI_SEQ.
                    Case enmKouSiji.Del
                        WK_ErrSyoriNm = "Delete_D32_SIR_BD"
                        WK_Ret = Delete_D32_SIR_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.Bd(I).MEI_SEQ, -1)
                        If WK_Ret <> 0 Then
                            Exit Function
                        End If

                        If WK_HtuBd.HMEI_SEQ > 0 Then

                            If PI_AutoUpdate_HtuNyuukaFl = True Then
                                Dim WK_Fl As FKDef.genmNyuukaFl
                                ' The flag is recomputed from arrivals on other slips only, since
                                ' this row is being removed. With HtuSur = 10, a NyuukaSur_Other
                                ' of 10 or more gives All and anything below 10 gives Itibu. A
                                ' NyuukaCnt_Other of 0 gives Mi, whatever the sum.
                                If WK_HtuBd.NyuukaCnt_Other > 0 Then
                                    If WK_HtuBd.NyuukaSur_Other >= WK_HtuBd.HtuSur Then
                                        WK_Fl = FKDef.genmNyuukaFl.All
                                    Else
                                        WK_Fl = FKDef.genmNyuukaFl.Itibu
                                    End If
                                Else
                                    WK_Fl = FKDef.genmNyuukaFl.Mi
                                End If

                                WK_ErrSyoriNm = "Update_D22_HTU_BD"
                                WK_Ret = Update_D22_HTU_BD(PI_HdStruct.KAISYA_CD, WK_HtuBd.HDATA_NO, WK_HtuBd.HMEI_SEQ, WK_Fl, PI_MntYmd, PO_ErrMsg)
                                If WK_Ret <> 0 Then
                                    Exit Function
                                End If
                            End If

                            WK_ErrSyoriNm = "Delete_D23_HTU_NYUUKA"
                            ' Removes the D23 row pointing at this slip line, the counterpart of
                            ' the insert made in the Add branch.
                            WK_Ret = Delete_D23_HTU_NYUUKA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, WK_HtuBd.MEI_SEQ)
                            If WK_Ret <> 0 Then
                                Exit Function
                            End If
                        End If

                        WK_ErrSyoriNm = "Delete_D36_SIR_KESI"
                        WK_Ret = Delete_D36_SIR_KESI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.Bd(I).MEI_SEQ)
                        If WK_Ret <> 0 Then
                            Exit Function
                        End If
                End Select
            Next

            ' Rebuilds the R21, R22 and R31 rows deleted before the body loop, now that the header
            ' and every body row hold the new values.
            WK_ErrSyoriNm = "Insert_R21_SIRSHA"
            WK_Ret = Insert_R21_SIRSHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If WK_Ret <> 0 Then
                Exit Function
            End If

            WK_ErrSyoriNm = "Insert_R22_SIHA"
            WK_Ret = Insert_R22_SIHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If WK_Ret <> 0 Then
                Exit Function
            End If

            WK_ErrSyoriNm = "Insert_R31_SOUKO_HIN"
            WK_Ret = Insert_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If WK_Ret <> 0 Then
                Exit Function
            End If

            ' When KEIJO_FL is anything but Sumi, D36 rows for the slip are cleared as well, after
            ' the per-row deletions above.
            If PI_HdStruct.KEIJO_FL <> FKDef.genmKeijoFl.Sumi Then
                WK_ErrSyoriNm = "Delete_D36_SIR_KESI"
                WK_Ret = Delete_D36_SIR_KESI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, -1)
                If WK_Ret <> 0 Then
                    Exit Function
                End If
            End If


            ' Built from the totals and KaisyuMstRec carried in PI_HdStruct, so the caller must
            ' fill GokeiKin_for_KesaiYoteiData and the two Uti amounts before calling.
            If PI_HdStruct.AutoMake_KesaiYoteiData = enmAutoMakeKesaiYotei.ReMake Then
                WK_Ret = InsertKesaiYoteiDataToDB(PI_HdStruct.KAISYA_CD,
                                                  PI_HdStruct.SIHSK_CD,
                                                  PI_HdStruct.SIME_YMD,
                                                  PI_HdStruct.GokeiKin_for_KesaiYoteiData,
                                                  PI_HdStruct.UtiKaikKin_for_KesaiYoteiData,
                                                  PI_HdStruct.UtiMihaKin_for_KesaiYoteiData,
                                                  PI_HdStruct.KaisyuMstRec,
                                                  PI_MntYmd,
                                                  False,
                                                  PO_ErrMsg,
                                                  PI_HdStruct.DATA_NO)
                If WK_Ret <> 0 Then
                    Exit Function
                End If
            End If


            ' History rows are written after every data change, so the header log and all body
            ' logs capture the final state; when gunyRIREKI_KBN is not Yes, nothing is logged.
            If FK01.gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then
                WK_Ret = Insert_DR31_SIR_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, FKDef.genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                If WK_Ret <> 0 Then
                    Exit Function
                End If


                WK_Ret = Insert_DR32_SIR_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, FKDef.genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                If WK_Ret <> 0 Then
                    Exit Function
                End If

            End If


            ' Commit follows every write. Clearing WK_Trans right afterwards keeps Finally from
            ' rolling back a committed transaction.
            If PI_CanCommit = True Then
                '（Commitを自分で行う場合（PI_CanCommit = True ）は、ここでCommitする。）
                m_Com01.Commit()
                WK_Trans = False
            End If


            ' Reached only when every step above returned 0.
            UpdateOneDenpyo = 0
        Catch ex As Exception
            ' The result stays -255. PO_ErrMsg gets the exception text plus the type and name
            ' taken from frame 0 of a new stack trace, which is this method.
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            ' Runs on every exit, including each Exit Function above; if this method opened the
            ' transaction and did not reach Commit, it is rolled back here.
            If PI_CanCommit = True Then
                If WK_Trans = True Then
                    m_Com01.RollBack()
                    WK_Trans = False
                End If
            End If
        End Try

    End Function


    ''' <summary>
    ''' 支払時一括消費税扱い（消費税が前月まで未収なので、支払時に一括で支払う）の場合に、伝票の情報を全てDBに反映する。 （消費税集計コードの自動打ち出し処理（仕入ヘッダ又はボディの消費税集計コードが未設定の場合に行う）も行う。）
    ''' </summary>
    ''' <param name="PI_HdStruct">ヘッダ構造体 ※ 参照型（ByRef）のため注意</param>
    ''' <param name="PI_MntYmd">[in] 今回の伝票登録・更新処理の年月日（例 "2017/01/10"）</param>
    ''' <param name="PI_CanCommit">[in] Commitするか否か（例 True：自分でCommitする。   False：呼び出し元でCommitを行う（ロールバックは自分で行う）。</param>
    ''' <param name="PO_ErrMsg">[Out] エラーメメッセージ</param>
    ''' <returns>正常終了の場合、0を返す。</returns>
    Public Function UpdateOneDenpyo_IkkatuZei(ByRef PI_HdStruct As gtypSirHd, ByVal PI_MntYmd As String,
                                              ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String, Optional ByVal PI_NeedSirskLock As Boolean = True) As Integer

        ' Same -255 default as UpdateOneDenpyo; only the lock branches pass -150 or -100, and only
        ' the final step sets 0.
        UpdateOneDenpyo_IkkatuZei = -255

        Dim WK_ErrSyoriNm As String  '各種テーブルUpdate処理を行う関数の内、エラーとなった関数名
        Dim WK_Ret As Integer

        Dim WK_Trans As Boolean = False

        Dim WK_HtuBd As gtypSirBd = New gtypSirBd

        Try
            PO_ErrMsg = ""

            ' The mirror of UpdateOneDenpyo's check: only slips with DEN_NO 999999999 are accepted
            ' here.
            If PI_HdStruct.DEN_NO <> 999999999 Then
                PO_ErrMsg = _
                    "通常伝票の更新処理をこの関数で行うことはできません。" & vbCrLf & _
                    "UpdateOneDenpyo関数の方を利用してください。" & vbCrLf & _
                    "（PI_HdStruct.DATA_NO = " & PI_HdStruct.DATA_NO & "、" & _
                    "PI_HdStruct.DEN_NO = '" & PI_HdStruct.DEN_NO & "'）" & vbCrLf & _
                    vbCrLf & "<CLS_D31_Sir.UpdateOneDenpyo_IkkatuZei関数>"
                Exit Function
            End If

            ' At least one body row is required, and an empty list is rejected before any
            ' transaction starts.
            If PI_HdStruct.Bd.Count < 1 Then
                PO_ErrMsg = _
                    "ボディのリストの件数が不正です。" & vbCrLf & _
                    "（PI_HdStruct.Bd.Count = " & PI_HdStruct.Bd.Count & "'）" & vbCrLf & _
                    vbCrLf & "<CLS_D31_Sir.UpdateOneDenpyo_IkkatuZei関数>"
                Exit Function
            End If


            ' Same date window checks as UpdateOneDenpyo, with the same string comparison.
            If Trim(FK01.gunyINP_MIN_YMD) <> "" Then            '入力可能年月日自が設定されている場合
                If FK01.gunyINP_MIN_YMD > PI_HdStruct.DEN_YMD Then   '入力可能年月日自以降の年月日しか入力できない
                    PO_ErrMsg = "仕入日には、入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
                    Exit Function
                End If
            End If

            If Trim(FK01.gunyINP_MAX_YMD) <> "" Then            '入力可能年月日至が設定されている場合
                If PI_HdStruct.DEN_YMD > FK01.gunyINP_MAX_YMD Then     '入力可能年月日至以前の年月日しか入力できない
                    PO_ErrMsg = "仕入日には、入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"
                    Exit Function
                End If
            End If


            If PI_CanCommit = True Then
                If m_Com01.BeginTrans() <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                WK_Trans = True
            End If

            ' With PI_NeedSirskLock False, the supplier master lock is skipped and only the slip
            ' header below is locked.
            If PI_NeedSirskLock = True Then
                Dim WK_RecCount As Integer
                '仕入先マスタのロック
                WK_ErrSyoriNm = "Lock_M42_SIRSK"
                WK_Ret = Lock_M42_SIRSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.SIRSK_CD, PO_ErrMsg, PI_HdStruct.CNTER_Sir)
                If WK_Ret = -150 OrElse WK_Ret = -100 Then
                    UpdateOneDenpyo_IkkatuZei = WK_Ret
                    Exit Function
                ElseIf WK_Ret <> 0 Then
                    Exit Function
                End If
            End If

            WK_ErrSyoriNm = "Lock_D31_SIR_HD"
            ' This slip kind involves no order header list or locks, so the header lock is the
            ' only one always taken.
            WK_Ret = Lock_D31_SIR_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.CNTER)

            If WK_Ret = -150 OrElse WK_Ret = -100 Then
                UpdateOneDenpyo_IkkatuZei = WK_Ret
                Exit Function
            ElseIf WK_Ret <> 0 Then
                Exit Function
            End If

            WK_ErrSyoriNm = "Update_D31_SIR_HD"
            WK_Ret = Update_D31_SIR_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg)
            If WK_Ret <> 0 Then
                Exit Function
            End If

            WK_ErrSyoriNm = "Delete_R21_SIRSHA"
            ' Passes True where UpdateOneDenpyo passes False; R31, R23 re-creation aside, and D36
            ' rows are not touched for this slip kind.
            WK_Ret = Delete_R21_SIRSHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, True, PO_ErrMsg)
            If WK_Ret <> 0 Then
                Exit Function
            End If


            WK_ErrSyoriNm = "Delete_R22_SIHA"
            WK_Ret = Delete_R22_SIHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, True, PO_ErrMsg)
            If WK_Ret <> 0 Then
                Exit Function
            End If


            If PI_HdStruct.AutoMake_KesaiYoteiData <> enmAutoMakeKesaiYotei.None Then
                WK_ErrSyoriNm = "Delete_R23_KESAI_YOTEI"
                WK_Ret = Delete_R23_KESAI_YOTEI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
                If WK_Ret <> 0 Then
                    Exit Function
                End If
            End If


            If PI_HdStruct.Bd.Count > 0 Then
                ' Every body row is rewritten through Update_D32_SIR_BD_NrmLine, whatever its
                ' KousinSiji. No rows are added or deleted, and no sub lines or order arrival data
                ' are written.
                For I As Integer = 0 To PI_HdStruct.Bd.Count - 1
                    '仕入ボディの更新
                    WK_ErrSyoriNm = "Update_D32_SIR_BD_NrmLine"
                    WK_Ret = Update_D32_SIR_BD_NrmLine(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, _
                                                                       PI_HdStruct.Bd(I), PI_MntYmd, PO_ErrMsg)
                    If WK_Ret <> 0 Then
                        Exit Function
                    End If
                Next
            End If

            If WK_Ret <> 0 Then
                Exit Function
            End If


            ' Only R21 and R22 are rebuilt, matching the two deletes made before the body loop.
            WK_ErrSyoriNm = "Insert_R21_SIRSHA"
            WK_Ret = Insert_R21_SIRSHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If WK_Ret <> 0 Then
                Exit Function
            End If

            WK_ErrSyoriNm = "Insert_R22_SIHA"
            WK_Ret = Insert_R22_SIHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If WK_Ret <> 0 Then
                Exit Function
            End If

            ' Same R23 rule as UpdateOneDenpyo: rows deleted for any non-None mode are recreated
            ' only for ReMake.
            If PI_HdStruct.AutoMake_KesaiYoteiData = enmAutoMakeKesaiYotei.ReMake Then
                WK_Ret = InsertKesaiYoteiDataToDB(PI_HdStruct.KAISYA_CD,
                                                  PI_HdStruct.SIHSK_CD,
                                                  PI_HdStruct.SIME_YMD,
                                                  PI_HdStruct.GokeiKin_for_KesaiYoteiData,
                                                  PI_HdStruct.UtiKaikKin_for_KesaiYoteiData,
                                                  PI_HdStruct.UtiMihaKin_for_KesaiYoteiData,
                                                  PI_HdStruct.KaisyuMstRec,
                                                  PI_MntYmd,
                                                  False,
                                                  PO_ErrMsg,
                                                  PI_HdStruct.DATA_NO)
                If WK_Ret <> 0 Then
                    Exit Function
                End If
            End If



            ' History logging as in UpdateOneDenpyo, placed after all data writes so the logs hold
            ' the final state.
            If FK01.gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then
                WK_Ret = Insert_DR31_SIR_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, FKDef.genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                If WK_Ret <> 0 Then
                    Exit Function
                End If


                WK_Ret = Insert_DR32_SIR_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, FKDef.genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                If WK_Ret <> 0 Then
                    Exit Function
                End If

            End If


            ' Commit is followed at once by clearing WK_Trans, so Finally does not roll back
            ' committed work.
            If PI_CanCommit = True Then
                '（Commitを自分で行う場合（PI_CanCommit = True ）は、ここでCommitする。）
                m_Com01.Commit()
                WK_Trans = False
            End If

            UpdateOneDenpyo_IkkatuZei = 0

        Catch ex As Exception
            ' The result stays -255, and PO_ErrMsg combines the exception text with this method's
            ' type and name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            ' Rolls back when this method opened the transaction and any step exited or threw
            ' before Commit.
            If PI_CanCommit = True Then
                If WK_Trans = True Then
                    m_Com01.RollBack()
                    WK_Trans = False
                End If
            End If
        End Try

    End Function
End Class
