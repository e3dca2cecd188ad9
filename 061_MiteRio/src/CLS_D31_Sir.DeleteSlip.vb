' Deletes one purchase slip and the records tied to it in the database. There are two entry
' points: one for regular slips and one for slips whose header number is 999999999, and each
' refuses the other's slips. The regular path first builds an in-memory list of the order headers
' and order line numbers the slip draws on (MakeHtuUpdList). It then optionally opens a
' transaction, locks and updates those order headers, and locks the supplier and the slip header.
' After that it writes delete history when enabled, recomputes order-line arrival flags, and
' deletes the slip and its related tables. Calls run in a fixed sequence and the first non-zero
' code ends the work; lock codes become the result and other failures leave -255 with text in
' PO_ErrMsg.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic
Imports System
Imports System.Data.SqlClient


Partial Public Class CLS_D31_Sir

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''     仕入データの『ある』１伝票の削除処理を行います。</summary>
    ''' 
    ''' <param name="PI_HdStruct">(INPUT)  伝票削除対象のデータ</param>
    ''' <param name="PI_MntYmd">  (INPUT)  システム処理年月</param>
    ''' <param name="PI_CanCommit">
    '''     (INPUT)  True  ：当関数内でトランザクションを開始→コミットまで行う
    '''              False ：（例：当関数を呼び出す関数で、一括してトランザクションを制御している場合など）</param>
    ''' <param name="PO_ErrMsg">  (OUTPUT) エラーメッセージ</param>
    ''' <param name="PI_AutoUpdate_HtuNyuukaFl">
    '''     (INPUT)  True  ：仕入伝票削除に伴う発注入荷フラグの「自動クリア（未入荷⇒入荷済にする等）を行う
    '''              False ：（呼び出し元の都合上）発注入荷フラグの自動クリアを行わない</param>
    ''' 
    ''' <returns>  0       ：正常終了
    '''           -100    ：他端末で同データ更新処理中
    '''           -150    ：ロックエラー
    '''           -255    ：エラー</returns>
    ''' 
    ''' <remarks>
    '''     売掛データに関する処理は行わない</remarks>
    ''' -------------------------------------------------------------------------------
    Public Function DeleteOneDenpyo(ByRef PI_HdStruct As gtypSirHd,
                                    ByVal PI_MntYmd As String,
                                    ByVal PI_CanCommit As Boolean,
                                    ByRef PO_ErrMsg As String,
                                    Optional ByVal PI_AutoUpdate_HtuNyuukaFl As Boolean = True
                                    ) _
                           As Integer

        '----------------------------------------------------------------------------
        'ＤＢロックエラーがあった場合、その種類に応じて戻り値を-100または-150とする
        'なお、通常とは異なり、『エラー』の時も戻り値を-255ではなくロックエラーの
        '値である-100または-150として返す可能性がある
        '----------------------------------------------------------------------------

        Dim intRtn As Integer = -255                ' 当関数の戻り値
        ' Holds each called routine's code. It is copied into intRtn only for lock results, so any
        ' other failure keeps the -255 start value.
        Dim intRtn_Sub As Integer                   ' 当関数内でＣａｌｌした関数の戻り値
        ' True only while a transaction begun by this call is neither committed nor rolled back;
        ' Finally reads it to decide whether to roll back.
        Dim blnBeginTran As Boolean = False         ' Begin Tran フラグ

        ' Filled by MakeHtuUpdList with one entry per distinct order header number, each carrying
        ' its counter and the order line numbers found on the slip's rows.
        Dim ListHtuUpd As New List(Of typHtuUpd)        ' 消費税伝票用「発注データ更新用構造体」配列 
        ' Work copy of the current body row, used only inside the arrival-flag loop.
        Dim SrBd As New gtypSirBd               ' 支払データソースボディワーク



        Try

            ' Cleared first; each failure path below either overwrites it or appends to it before
            ' leaving.
            PO_ErrMsg = ""


            ' The message sends slips with header number 999999999 to DeleteOneDenpyo_IkkatuZei.
            ' They are refused here before any transaction or lock, so the result stays -255.
            If PI_HdStruct.DEN_NO = 999999999 Then
                PO_ErrMsg = "支払時一括消費税伝票の削除処理をこの関数で行うことはできません。" & vbCrLf &
                            "DeleteOneDenpyo_IkkatuZei関数の方を利用してください。" & vbCrLf &
                            "（PI_HdStruct.DATA_NO = " & PI_HdStruct.DATA_NO & "、" &
                              "PI_HdStruct.DEN_NO = " & "'" & PI_HdStruct.DEN_NO & "'" &
                              "）" & vbCrLf
                PO_ErrMsg &= vbCrLf & "<CLS_D31_Sir.DeleteOneDenpyo関数>"
                Exit Try
            End If

            '入力可能年月日自、至チェック (消費税伝票でなく、通常伝票のみ)
            If Trim(gunyINP_MIN_YMD) <> "" Then
                ' The bounds are compared with the > operator on the stored values, so a slip date
                ' equal to a bound passes. A blank bound setting skips its check entirely.
                If gunyINP_MIN_YMD > PI_HdStruct.DEN_YMD Then
                    PO_ErrMsg = "仕入日には、入力可能年月日自(" & Com06.ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
                    Exit Try
                End If
            End If
            If Trim(gunyINP_MAX_YMD) <> "" Then
                ' The upper bound check is inclusive like the lower one. Both run before any lock
                ' or transaction, so a rejected slip costs no database work.
                If PI_HdStruct.DEN_YMD > gunyINP_MAX_YMD Then
                    PO_ErrMsg = "仕入日には、入力可能年月日至(" & Com06.ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"
                    Exit Try
                End If
            End If

            '==============================================================
            '   発注更新用構造体を設定する
            '==============================================================
            intRtn_Sub = MakeHtuUpdList(enmKouSiji.Del, PI_HdStruct, ListHtuUpd, PO_ErrMsg)

            ' MakeHtuUpdList only reads the in-memory structure, so it runs before the transaction
            ' opens. Its counter-conflict code is passed on as the result; any other failure
            ' leaves -255.
            If intRtn_Sub <> 0 Then
                If intRtn_Sub = DEF_LOCK_ERR_100 Then
                    intRtn = DEF_LOCK_ERR_100
                End If
                Exit Try
            End If

            ' With PI_CanCommit False, no transaction is begun or ended here. All writes go into
            ' the caller's own transaction, and the caller must roll back itself after a non-zero
            ' return.
            If PI_CanCommit Then
                ' A failed BeginTrans stops before any lock, with blnBeginTran still False, so
                ' Finally does not attempt a rollback.
                If m_Com01.BeginTrans() <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                '--------------------------------------------------------------------------
                'フラグON (当関数内で、トランザクションを開始した場合にのみ CATCHでROLLBACKする)
                '--------------------------------------------------------------------------
                blnBeginTran = True
            End If


            '==============================================================
            '   発注データ更新
            '==============================================================
            For ii As Integer = 0 To ListHtuUpd.Count - 1

                ' Order headers are locked first, one per list entry, with the counter
                ' MakeHtuUpdList copied from the slip. A DEF_LOCK_ERR_150 or DEF_LOCK_ERR_100 code
                ' becomes the function result; any other non-zero code ends with -255.
                intRtn_Sub = Lock_D21_HTU_HD(PI_HdStruct.KAISYA_CD, ListHtuUpd(ii).HDATA_NO, PO_ErrMsg, ListHtuUpd(ii).CNTER)
                If intRtn_Sub <> DEF_LOCK_ERR_150 AndAlso intRtn_Sub <> DEF_LOCK_ERR_100 AndAlso intRtn_Sub <> 0 Then
                    Exit Try
                ElseIf intRtn_Sub = DEF_LOCK_ERR_150 OrElse intRtn_Sub = DEF_LOCK_ERR_100 Then
                    intRtn = intRtn_Sub
                    Exit Try
                End If

                ' Each order header is updated right after its own lock succeeds. A failure on a
                ' later entry leaves earlier updates in the open transaction, and Finally rolls
                ' them back only when this call began it.
                intRtn_Sub = Update_D21_HTU_HD(PI_HdStruct.KAISYA_CD, ListHtuUpd(ii).HDATA_NO, PO_ErrMsg)
                If intRtn_Sub <> 0 Then
                    Exit Try
                End If

            Next


            '==============================================================
            '   仕入先をロックする
            '==============================================================
            intRtn_Sub = Lock_M42_SIRSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.SIRSK_CD,
                                        PO_ErrMsg, PI_HdStruct.CNTER_Sir)
            ' The supplier is locked after the order headers and before the slip header, with the
            ' same three-way split between success, lock codes and other failures.
            If intRtn_Sub <> DEF_LOCK_ERR_150 AndAlso intRtn_Sub <> DEF_LOCK_ERR_100 AndAlso intRtn_Sub <> 0 Then
                Exit Try
            ElseIf intRtn_Sub = DEF_LOCK_ERR_150 OrElse intRtn_Sub = DEF_LOCK_ERR_100 Then
                intRtn = intRtn_Sub
                Exit Try
            End If


            '==============================================================
            '   仕入データをロックする
            '==============================================================
            intRtn_Sub = Lock_D31_SIR_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO,
                                         PO_ErrMsg, PI_HdStruct.CNTER)
            ' The slip header lock uses CNTER, which is separate from the supplier counter
            ' CNTER_Sir and the order counter CNTER_Htu used above.
            If intRtn_Sub <> DEF_LOCK_ERR_150 AndAlso intRtn_Sub <> DEF_LOCK_ERR_100 AndAlso intRtn_Sub <> 0 Then
                Exit Try
            ElseIf intRtn_Sub = DEF_LOCK_ERR_150 OrElse intRtn_Sub = DEF_LOCK_ERR_100 Then
                intRtn = intRtn_Sub
                Exit Try
            End If


            '==============================================================
            '　【履歴】ヘッダ情報を登録 (DR31_SIR_HD)
            '==============================================================
            If gunyRIREKI_KBN = genmRirekiKbn.Yes Then
                ' History is written only when the global history setting is Yes. The log calls
                ' get just the keys, the delete log kind and PI_MntYmd, and they run before the
                ' header and body rows are deleted below.
                intRtn_Sub = Insert_DR31_SIR_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Delete,
                                                    PI_MntYmd, PO_ErrMsg)
                If intRtn_Sub <> 0 Then
                    Exit Try
                End If
                ' Body history covers every line of the slip. If it fails after the header history
                ' was written, that header history is undone only by a rollback.
                intRtn_Sub = Insert_DR32_SIR_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Delete,
                                                        PI_MntYmd, PO_ErrMsg)
                If intRtn_Sub <> 0 Then
                    Exit Try
                End If
            End If


            '==============================================================
            '   本体科目を除く仕入データ入荷フラグを更新する
            '==============================================================
            If PI_AutoUpdate_HtuNyuukaFl Then

                ' Skipped entirely when the caller passes False for PI_AutoUpdate_HtuNyuukaFl,
                ' which leaves the order line flags unchanged.
                For ii As Integer = 0 To PI_HdStruct.Bd.Count - 1

                    SrBd = PI_HdStruct.Bd(ii)

                    ' Rows with HMEI_SEQ of zero or less have no order line to update and are
                    ' passed over.
                    If SrBd.HMEI_SEQ > 0 Then

                        '入荷フラグ
                        Dim wEnmNyuukaFl As genmNyuukaFl
                        ' The new flag comes only from the row's _Other figures against HtuSur.
                        ' For example, with HtuSur 10 and NyuukaCnt_Other 2, a NyuukaSur_Other of
                        ' 10 gives All and 4 gives Itibu. A NyuukaCnt_Other of 0 gives Mi whatever
                        ' the quantity.
                        If SrBd.NyuukaCnt_Other > 0 Then
                            ' The test is >=, so a quantity at or above the ordered amount,
                            ' including over-receipt, gives All.
                            If SrBd.NyuukaSur_Other >= SrBd.HtuSur Then
                                wEnmNyuukaFl = genmNyuukaFl.All       ' A)入荷済
                            Else
                                wEnmNyuukaFl = genmNyuukaFl.Itibu     ' B)一部入荷済
                            End If
                        Else
                            wEnmNyuukaFl = genmNyuukaFl.Mi            ' X)入荷未
                        End If

                        ' The flag update is keyed by the row's own HDATA_NO and HMEI_SEQ. The
                        ' first non-zero return ends both the loop and the function.
                        intRtn_Sub = Update_D22_HTU_BD(PI_HdStruct.KAISYA_CD,
                                                        SrBd.HDATA_NO,
                                                        SrBd.HMEI_SEQ,
                                                        wEnmNyuukaFl, PI_MntYmd, PO_ErrMsg)
                        If intRtn_Sub <> 0 Then Exit Try

                    End If

                Next

            End If


            '==============================================================
            '   仕入データ削除
            '==============================================================
            intRtn_Sub = Delete_D31_SIR_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            ' Deletion starts only after all locks, history and flag updates have succeeded:
            ' header first, then body, then each table keyed by the same DATA_NO.
            If intRtn_Sub <> 0 Then
                Exit Try
            End If


            '==============================================================
            '   仕入データボディ削除
            '==============================================================
            intRtn_Sub = Delete_D32_SIR_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, -1, -1)
            ' The two -1 arguments are the same ones the lump-sum path passes, where its comment
            ' says every body row of the slip is removed.
            If intRtn_Sub <> 0 Then
                Exit Try
            End If


            '=================================================================
            '   orverChk 発注入荷データの削除
            '=================================================================
            intRtn_Sub = Delete_D23_HTU_NYUUKA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, -1)
            ' Order arrival records tied to this slip's DATA_NO are removed here; the lump-sum
            ' path has no such step.
            If intRtn_Sub <> 0 Then
                Exit Try
            End If


            '=================================================================
            '   【MOD】〔通常仕入締処理〕（〔R21_SIRSHA〕削除）
            '=================================================================
            intRtn_Sub = Delete_R21_SIRSHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, False, PO_ErrMsg)
            ' Passes False here, while the lump-sum path passes True; the keys are otherwise
            ' identical.
            If intRtn_Sub <> 0 Then
                Exit Try
            End If


            '=================================================================
            '   【MOD】〔通常仕入締処理〕（〔R22_SIHA〕削除）
            '=================================================================
            intRtn_Sub = Delete_R22_SIHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, False, PO_ErrMsg)
            ' The same False/True split as the previous call applies between the two functions.
            If intRtn_Sub <> 0 Then
                Exit Try
            End If


            '=================================================================
            '   orverChk 倉庫品登録
            '=================================================================
            intRtn_Sub = Delete_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            ' Warehouse item records are deleted only on this regular path.
            If intRtn_Sub <> 0 Then
                Exit Try
            End If


            '=================================================================
            '   〔仕入消込〕削除
            '=================================================================
            intRtn_Sub = Delete_D36_SIR_KESI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, -1)
            ' The clearing and planned-settlement deletes close the sequence in both functions, in
            ' the same order.
            If intRtn_Sub <> 0 Then
                Exit Try
            End If

            '=================================================================
            '   〔請求消込予定情報〕削除
            '=================================================================
            intRtn_Sub = Delete_R23_KESAI_YOTEI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If intRtn_Sub <> 0 Then
                Exit Try
            End If


            ' Commit is reached only after every step returned zero. Clearing blnBeginTran right
            ' after it keeps Finally from rolling back committed work.
            If PI_CanCommit Then
                m_Com01.Commit()
                '--------------------------------------------------------------------------
                'フラグOFF (コミットした為)
                '--------------------------------------------------------------------------
                blnBeginTran = False
            End If


            ' The result becomes 0 only here, so any Exit Try above keeps -255 or the lock code
            ' already stored.
            intRtn = 0


        Catch objExcept As Exception

            ' Frame 0 of a StackTrace created here is this method, so the message ends with the
            ' class and method that caught the exception. intRtn is still -255 on this path.
            Dim objStackFrame As StackFrame = (New StackTrace()).GetFrame(0)

            PO_ErrMsg = objExcept.Message &
                        vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString &
                        vbCrLf & objStackFrame.GetMethod.Name

        Finally

            ' Runs after success, Exit Try and exceptions alike. It rolls back only when this call
            ' began the transaction and has not committed it.
            If PI_CanCommit Then
                If blnBeginTran Then
                    m_Com01.RollBack()
                    blnBeginTran = False
                End If
            End If

        End Try

        ' The result is 0, one of the two lock codes, or -255, with PO_ErrMsg explaining any
        ' non-zero value.
        Return intRtn


    End Function


    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''     仕入データの『ある』１伝票の削除処理を行います。</summary>
    ''' 
    ''' <param name="PI_HdStruct">(INPUT)  伝票削除対象のデータ</param>
    ''' <param name="PI_MntYmd">  (INPUT)  システム処理年月</param>
    ''' <param name="PI_CanCommit">
    '''     (INPUT)  True  ：当関数内でトランザクションを開始→コミットまで行う
    '''              False ：（例：当関数を呼び出す関数で、一括してトランザクションを制御している場合など）</param>
    ''' <param name="PO_ErrMsg">  (OUTPUT) エラーメッセージ</param>
    ''' <param name="PI_NeedSirskLock">
    '''     (INPUT)  True  ：仕入先をロックする
    '''              False ：（呼び出し元で既にロックしている場合など)</param>
    ''' 
    ''' <returns>  0       ：正常終了
    '''           -100    ：他端末で同データ更新処理中
    '''           -150    ：ロックエラー
    '''           -255    ：エラー</returns>
    ''' 
    ''' <remarks>
    '''     売掛データに関する処理は行わない</remarks>
    ''' -------------------------------------------------------------------------------
    Public Function DeleteOneDenpyo_IkkatuZei(ByRef PI_HdStruct As gtypSirHd,
                                              ByVal PI_MntYmd As String,
                                              ByVal PI_CanCommit As Boolean,
                                              ByRef PO_ErrMsg As String,
                                              Optional ByVal PI_NeedSirskLock As Boolean = True
                                              ) _
                           As Integer
        '----------------------------------------------------------------------------
        'ＤＢロックエラーがあった場合、その種類に応じて戻り値を-100または-150とする
        'なお、通常とは異なり、『エラー』の時も戻り値を-255ではなくロックエラーの
        '値である-100または-150として返す可能性がある
        '----------------------------------------------------------------------------

        Dim intRtn As Integer = -255                ' 当関数の戻り値
        ' Same role as in DeleteOneDenpyo: lock results are copied into intRtn, and every other
        ' failure leaves -255.
        Dim intRtn_Sub As Integer                   ' 当関数内でＣａｌｌした関数の戻り値
        Dim blnBeginTran As Boolean = False         ' Begin Tran フラグ


        Try

            PO_ErrMsg = ""


            ' Mirror of the guard in DeleteOneDenpyo: only header number 999999999 is accepted
            ' here, so each slip has exactly one delete path that will take it.
            If PI_HdStruct.DEN_NO <> 999999999 Then
                PO_ErrMsg = "通常伝票の削除処理をこの関数で行うことはできません。" & vbCrLf &
                            "DeleteOneDenpyo関数の方を利用してください。" & vbCrLf &
                            "（PI_HdStruct.DATA_NO = " & PI_HdStruct.DATA_NO & "、" &
                              "PI_HdStruct.DEN_NO = " & "'" & PI_HdStruct.DEN_NO & "'" &
                              "）" & vbCrLf
                PO_ErrMsg &= vbCrLf & "<CLS_D31_Sir.DeleteOneDenpyo_IkkatuZei関数>"
                Exit Try
            End If

            '入力可能年月日自、至チェック
            If Trim(gunyINP_MIN_YMD) <> "" Then
                If gunyINP_MIN_YMD > PI_HdStruct.DEN_YMD Then
                    PO_ErrMsg = "仕入日には、入力可能年月日自(" & Com06.ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
                    Exit Try
                End If
            End If
            If Trim(gunyINP_MAX_YMD) <> "" Then
                If PI_HdStruct.DEN_YMD > gunyINP_MAX_YMD Then
                    PO_ErrMsg = "仕入日には、入力可能年月日至(" & Com06.ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"
                    Exit Try
                End If
            End If

            ' No order list is built on this path, so the transaction opens straight after the
            ' date checks and no order headers are locked or updated.
            If PI_CanCommit Then
                If m_Com01.BeginTrans() <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                '--------------------------------------------------------------------------
                'フラグON (当関数内で、トランザクションを開始した場合にのみ CATCHでROLLBACKする)
                '--------------------------------------------------------------------------
                blnBeginTran = True
            End If

            '==============================================================
            '   仕入先をロックする
            '==============================================================
            If PI_NeedSirskLock Then
                ' A caller that already holds the supplier lock passes False to skip this step;
                ' the slip header lock below still runs either way.
                intRtn_Sub = Lock_M42_SIRSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.SIRSK_CD,
                                            PO_ErrMsg, PI_HdStruct.CNTER_Sir)
                If intRtn_Sub <> DEF_LOCK_ERR_150 AndAlso intRtn_Sub <> DEF_LOCK_ERR_100 AndAlso intRtn_Sub <> 0 Then
                    Exit Try
                ElseIf intRtn_Sub = DEF_LOCK_ERR_150 OrElse intRtn_Sub = DEF_LOCK_ERR_100 Then
                    intRtn = intRtn_Sub
                    Exit Try
                End If
            End If


            '==============================================================
            '   仕入データをロックする
            '==============================================================
            intRtn_Sub = Lock_D31_SIR_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO,
                                         PO_ErrMsg, PI_HdStruct.CNTER)
            ' The handling matches the regular path: a lock code becomes the result, and any other
            ' non-zero code leaves -255.
            If intRtn_Sub <> DEF_LOCK_ERR_150 AndAlso intRtn_Sub <> DEF_LOCK_ERR_100 AndAlso intRtn_Sub <> 0 Then
                Exit Try
            ElseIf intRtn_Sub = DEF_LOCK_ERR_150 OrElse intRtn_Sub = DEF_LOCK_ERR_100 Then
                intRtn = intRtn_Sub
                Exit Try
            End If


            '==============================================================
            '　【履歴】ヘッダ情報を登録 (DR31_SIR_HD)
            '==============================================================
            If gunyRIREKI_KBN = genmRirekiKbn.Yes Then
                ' This history step is identical to the regular path's and also precedes the
                ' deletes.
                intRtn_Sub = Insert_DR31_SIR_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Delete,
                                                    PI_MntYmd, PO_ErrMsg)
                If intRtn_Sub <> 0 Then
                    Exit Try
                End If
                intRtn_Sub = Insert_DR32_SIR_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Delete,
                                                        PI_MntYmd, PO_ErrMsg)
                If intRtn_Sub <> 0 Then
                    Exit Try
                End If
            End If


            '==============================================================
            '   仕入データ削除
            '==============================================================
            intRtn_Sub = Delete_D31_SIR_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            ' There is no arrival-flag update or order arrival delete before this point, unlike
            ' the regular path.
            If intRtn_Sub <> 0 Then
                Exit Try
            End If


            '==============================================================
            '   仕入データボディ削除 (一括消費税伝票対応なので、sircd_seqがからむ全てを削除)
            '==============================================================
            intRtn_Sub = Delete_D32_SIR_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, -1, -1)
            If intRtn_Sub <> 0 Then
                Exit Try
            End If


            '=================================================================
            '   〔通常仕入締処理〕（〔R21_SIRSHA〕削除）
            '=================================================================
            intRtn_Sub = Delete_R21_SIRSHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, True, PO_ErrMsg)
            ' Passes True where the regular path passes False for the same table and keys.
            If intRtn_Sub <> 0 Then
                Exit Try
            End If


            '=================================================================
            '   〔通常仕入締処理〕（〔R22_SIHA〕削除）
            '=================================================================
            intRtn_Sub = Delete_R22_SIHA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, True, PO_ErrMsg)
            ' Passes True here as well, matching the call above.
            If intRtn_Sub <> 0 Then
                Exit Try
            End If


            '=================================================================
            '   〔仕入消込〕削除
            '=================================================================
            intRtn_Sub = Delete_D36_SIR_KESI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, -1)
            ' From here to the commit, the steps match the end of the regular path; warehouse item
            ' records are not touched on this path.
            If intRtn_Sub <> 0 Then
                Exit Try
            End If

            '=================================================================
            '   〔請求消込予定情報〕削除
            '=================================================================
            intRtn_Sub = Delete_R23_KESAI_YOTEI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If intRtn_Sub <> 0 Then
                Exit Try
            End If


            ' The commit clears blnBeginTran so that Finally leaves the committed work alone.
            If PI_CanCommit Then
                m_Com01.Commit()
                '--------------------------------------------------------------------------
                'フラグOFF (コミットした為)
                '--------------------------------------------------------------------------
                blnBeginTran = False
            End If


            ' The result becomes 0 only after every step succeeded and, when owned, the
            ' transaction was committed.
            intRtn = 0


        Catch objExcept As Exception

            ' Same message construction as the regular path, naming this method; the result
            ' remains -255.
            Dim objStackFrame As StackFrame = (New StackTrace()).GetFrame(0)

            PO_ErrMsg = objExcept.Message &
                        vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString &
                        vbCrLf & objStackFrame.GetMethod.Name

        Finally

            ' Rolls back only a transaction this call began and did not commit.
            If PI_CanCommit Then
                If blnBeginTran Then
                    m_Com01.RollBack()
                    blnBeginTran = False
                End If
            End If

        End Try

        ' The result is 0, a lock code, or -255.
        Return intRtn


    End Function

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    '''     仕入更新対象リストに要素を追加する。</summary>
    ''' 
    ''' <param name="PI_DenpyoSyori">(INPUT)  伝票処理内容</param>
    ''' <param name="PI_HdStruct">   (INPUT)  仕入ヘッダー構造体。
    '''                                       伝票処理内容が「修正」または「削除」の場合は、
    '''                                       あらかじめ排他制御と最新化が行われているもの。</param>
    ''' <param name="PO_HtuUpdList"> (iN/OUTPUT)  仕入更新対象リスト</param>
    ''' <param name="PO_ErrMsg">     (OUTPUT) エラーメッセージ</param>
    ''' 
    ''' <returns>   0       :  正常終了
    '''           -100      :  他端末で同データ更新処理中
    '''           -255      :  エラー</returns>
    ''' 
    ''' <remarks>
    ''' </remarks>
    ''' -------------------------------------------------------------------------------
    Private Function MakeHtuUpdList(ByVal PI_DenpyoSyori As enmKouSiji,
                                    ByRef PI_HdStruct As gtypSirHd,
                                    ByRef PO_HtuUpdList As List(Of typHtuUpd),
                                    ByRef PO_ErrMsg As String) _
                            As Integer

        '----------------------------------------------------------------------------
        'ＤＢロックエラーがあった場合、その種類に応じて戻り値を-100または-150とする
        'なお、通常とは異なり、『エラー』の時も戻り値を-255ではなくロックエラーの
        '値である-100または-150として返す可能性がある
        '----------------------------------------------------------------------------

        Dim intRtn As Integer = -255                ' 当関数の戻り値
        ' A single work record is reused for each new list entry and is re-initialized before
        ' every fill.
        Dim wTypHtuUpdWork As New typHtuUpd             ' 仕入更新対象リスト作成用訂正仕入料リストワーク


        Try

            PO_ErrMsg = ""
            ' The list is cleared on entry, so whatever the caller passed in is replaced rather
            ' than extended.
            PO_HtuUpdList.Clear()

            ' When both HDATA_NO and HTU_NO are set, the header's own order link becomes the first
            ' entry, with the header's CNTER_Htu. When both are empty, it is a purchase without an
            ' order. Exactly one set is a contradiction and ends with -255.
            If PI_HdStruct.HDATA_NO <> 0 And Trim(PI_HdStruct.HTU_NO) <> "" Then
                wTypHtuUpdWork.Initialize()
                wTypHtuUpdWork.HDATA_NO = PI_HdStruct.HDATA_NO
                wTypHtuUpdWork.CNTER = PI_HdStruct.CNTER_Htu
                PO_HtuUpdList.Add(wTypHtuUpdWork)
            ElseIf PI_HdStruct.HDATA_NO = 0 And Trim(PI_HdStruct.HTU_NO) = "" Then
                '通常仕入　→　なにもしない
            ElseIf PI_HdStruct.HDATA_NO <> 0 Xor Trim(PI_HdStruct.HTU_NO) <> "" Then
                PO_ErrMsg = "仕入ヘッダ更新用構造体の設定に矛盾があります。" & vbCrLf &
                            "（PI_HdStruct.HDATA_NO = " & PI_HdStruct.HDATA_NO & "、" &
                              "PI_HdStruct.HTU_NO = " & "'" & PI_HdStruct.HTU_NO & "'" &
                              "）" & vbCrLf
                PO_ErrMsg &= vbCrLf & "<CLS_D31_Sir.MakeHtuUpdList関数>"
                Exit Try
            End If

            '==============================================================
            '   仕入更新用構造体を設定する
            '==============================================================
            Dim blnTargetSiire As Boolean                   ' True：更新対象仕入データ

            ' Row selection depends on the processing kind. Add takes only rows marked Add; Upd
            ' takes rows marked Del, Skip or Upd. Any other kind, including the Del passed by
            ' DeleteOneDenpyo, takes every row.
            For ii As Integer = 0 To PI_HdStruct.Bd.Count - 1

                blnTargetSiire = False
                Select Case PI_DenpyoSyori
                    Case enmKouSiji.Add
                        If PI_HdStruct.Bd(ii).KousinSiji = enmKouSiji.Add Then
                            blnTargetSiire = True
                        End If
                    Case enmKouSiji.Upd
                        Select Case PI_HdStruct.Bd(ii).KousinSiji
                            Case enmKouSiji.Del, enmKouSiji.Skip, enmKouSiji.Upd
                                blnTargetSiire = True
                        End Select
                    Case Else
                        blnTargetSiire = True
                End Select

                If blnTargetSiire Then

                    ' A row is order-linked only when HDATA_NO, HTU_NO and HMEI_SEQ are all set.
                    ' All three empty is a plain purchase row, and any other mix is rejected with
                    ' -255.
                    If PI_HdStruct.Bd(ii).HDATA_NO <> 0 And Trim(PI_HdStruct.Bd(ii).HTU_NO) <> "" And
                       PI_HdStruct.Bd(ii).HMEI_SEQ <> 0 Then

                        Dim iiHtuUpd As Integer = -1            ' 発注更新リストINDEX
                        Dim iiHmeiSeq As Integer = -1           ' 発注更新リストのHMEI_SEQのINDEX
                        '-------------------------------------------------------------
                        '　仕入更新リストHDATA_NO 検索
                        '-------------------------------------------------------------
                        For jj As Integer = 0 To PO_HtuUpdList.Count - 1
                            ' A linear search for an existing entry with the row's order header
                            ' number; the first match wins.
                            If PO_HtuUpdList(jj).HDATA_NO = PI_HdStruct.Bd(ii).HDATA_NO Then
                                iiHtuUpd = jj
                                Exit For
                            End If
                        Next
                        ' For a header number not yet in the list, a new entry is appended with
                        ' the row's CNTER_Htu, and its index is kept for the line search below.
                        If iiHtuUpd = -1 Then
                            wTypHtuUpdWork.Initialize()
                            wTypHtuUpdWork.HDATA_NO = PI_HdStruct.Bd(ii).HDATA_NO
                            wTypHtuUpdWork.CNTER = PI_HdStruct.Bd(ii).CNTER_Htu
                            PO_HtuUpdList.Add(wTypHtuUpdWork)
                            iiHtuUpd = PO_HtuUpdList.Count - 1
                        Else
                            ' For an existing header, the row's counter must equal the stored one,
                            ' which may have come from the slip header or an earlier row. A stored
                            ' 7 against a row's 8 returns DEF_LOCK_ERR_100.
                            If PO_HtuUpdList(iiHtuUpd).CNTER <> PI_HdStruct.Bd(ii).CNTER_Htu Then
                                intRtn = DEF_LOCK_ERR_100
                                PO_ErrMsg = "対象の発注データに対して他端末もしくは自端末から更新処理が行われています。" & vbCrLf &
                                            "(発注データヘッダ　データNo" & "[" & PI_HdStruct.Bd(ii).HDATA_NO & "]" & ")"
                                Exit Try
                            End If
                        End If

                        '-------------------------------------------------------------
                        '　仕入更新リストのHMEI_SEQ 検索
                        '-------------------------------------------------------------
                        For jj As Integer = 0 To PO_HtuUpdList(iiHtuUpd).HMEI_SEQ.Count - 1
                            ' A linear search within that header's entry for the row's order line
                            ' number.
                            If PO_HtuUpdList(iiHtuUpd).HMEI_SEQ(jj) = PI_HdStruct.Bd(ii).HMEI_SEQ Then
                                iiHmeiSeq = jj
                                Exit For
                            End If
                        Next
                        If (iiHmeiSeq = -1) Then
                            PO_HtuUpdList(iiHtuUpd).HMEI_SEQ.Add(PI_HdStruct.Bd(ii).HMEI_SEQ)
                            iiHmeiSeq = PO_HtuUpdList(iiHtuUpd).HMEI_SEQ.Count - 1
                        Else
                            PO_ErrMsg = "仕入ボディ更新用構造体の設定に矛盾があります。" & vbCrLf &
                                        "更新指示がSkipでない行で同一の発注明細SEQを設定している行が複数あります。" & vbCrLf &
                                        "（HDATA_NO = " & PI_HdStruct.Bd(ii).HDATA_NO & "、" & vbCrLf &
                                          "  HMEI_SEQ = " & PI_HdStruct.Bd(ii).HMEI_SEQ & "" &
                                        "）" & vbCrLf
                            PO_ErrMsg &= vbCrLf & "<CLS_D31_Sir.MakeHtuUpdList関数>"
                            Exit Try
                        End If

                    ElseIf PI_HdStruct.Bd(ii).HDATA_NO = 0 And
                           Trim(PI_HdStruct.Bd(ii).HTU_NO) = "" And
                           PI_HdStruct.Bd(ii).HMEI_SEQ = 0 Then
                        '通常仕入　→　なにもしない
                    Else
                        PO_ErrMsg = "仕入ボディ更新用構造体の設定に矛盾があります。" & vbCrLf &
                                    "（PI_HdStruct.Bd(" & ii & ").HDATA_NO = " & PI_HdStruct.Bd(ii).HDATA_NO & "、" & vbCrLf &
                                      "  PI_HdStruct.Bd(" & ii & ").HTU_NO = " & "'" & PI_HdStruct.Bd(ii).HTU_NO & "、" & vbCrLf &
                                      "  PI_HdStruct.Bd(" & ii & ").HMEI_SEQ = " & PI_HdStruct.Bd(ii).HMEI_SEQ &
                                    "）" & vbCrLf
                        PO_ErrMsg &= vbCrLf & "<CLS_D31_Sir.MakeHtuUpdList関数>"
                        Exit Try
                    End If

                End If

            Next

            ' The result becomes 0 only after every row passes. An earlier exit leaves the list
            ' partly built, so callers stop on a non-zero result before using it.
            intRtn = 0
            '--------------------------------------------------------------------------
            'Catch
            '--------------------------------------------------------------------------
        Catch objExcept As Exception

            ' Frame 0 names this method in the message; the result stays -255 after an exception.
            Dim objStackFrame As StackFrame = (New StackTrace()).GetFrame(0)

            PO_ErrMsg = objExcept.Message &
                        vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString &
                        vbCrLf & objStackFrame.GetMethod.Name

        End Try

        ' The result is 0, DEF_LOCK_ERR_100 for a counter conflict, or -255 for a contradiction or
        ' exception.
        Return intRtn

    End Function


End Class
