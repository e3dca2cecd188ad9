' Rewrites one kind of master code wherever it is stored in the database, one old/new code pair at
' a time. The ReadFile* functions read a tab-separated Shift-JIS file into the shared lists
' m_ChgList or m_ChgList_HinBnr, and ChangeErrCheck screens the new codes in those lists. One
' Change* function then consumes the list, so the lists must be filled before the check and the
' change run. For each pair, a Change* function confirms through an FK02 lookup that the old code
' exists and the new one does not, then calls LockRec and ChangeRec for every table column on its
' target list, writes a history entry through FK01_WriteUnyoInfo, and advances a progress form
' that can cancel between pairs. ChangeInpman extends a TAN code change to every INPMAN column,
' and ReadRireki reads back C15_UNYO rows filtered by PG_ID 'F70', the same identifier the Change*
' functions pass as the process name.
Option Explicit On
Imports System.Text

Module MDL_F70_001
    ''' <summary>
    ''' Operator name placed after m_chgTime and a space in the value each Change* function passes
    ''' to FK01_WriteUnyoInfo. No function in this module assigns it, so the caller must set it
    ''' before a change run; a Nothing value concatenates as empty text and leaves the value ending
    ''' in a bare space.
    ''' </summary>
    Public m_inpmanNm As String

    ''' <summary>
    ''' Handles each pair in m_ChgList in list order. Each old code must exist in M32_TOKSK and each
    ''' new code must be absent, and a new code that differs from an existing code only in letter
    ''' case is refused. The function then locks and updates every TOKSK_CD, SOUSAI_TOKSK_CD and
    ''' SEQSK_CD column listed below and logs the change. Returns 0 only when every pair completes.
    ''' The first failure or a cancel leaves -255 and a reason in PO_ErrMsg, and this function
    ''' issues no rollback for pairs already updated.
    ''' </summary>
    Public Function ChangeTokskCd(ByRef PO_ErrMsg As String) As Integer
        ' Every path that leaves through Exit Try or the Catch returns this value; only running
        ' the pair loop to its end replaces it with 0.
        Dim RtnVal As Integer = -255
        '仮
        Dim rtn As Integer
        Dim sql As New StringBuilder
        ' Filled from the old code's master row and passed to FK01_WriteUnyoInfo. A pair only
        ' reaches the history write after its old-code lookup returned 0 and reassigned this
        ' variable, so it always holds the current pair's name at that point.
        Dim wkNm As String                          '得意先名
        ' Reused value-type buffer. List.Add stores a copy of a Structure, so resetting and
        ' refilling wkItem for the next entry never alters entries already added to w.
        Dim wkItem As typCdChange                   'チェック用
        ' Holds the table name, display name and column triples that the inner loop locks and
        ' updates, in the order they were added.
        Dim w As List(Of typCdChange) = New List(Of typCdChange)

        Try
            ' Cleared first so that text left by the caller is never read back as a new error from
            ' this run.
            PO_ErrMsg = ""

            ' An empty m_ChgList skips the loop, so the function returns 0 with nothing changed
            ' and no history written.
            For i As Integer = 0 To m_ChgList.Count - 1

                '旧コードチェック(得意先マスタ）
                rtn = FK02_Search_Toksk(m_ChgList.Item(i).OldCd, False, FK02.FK02Siyokbn.SiyoAll, "")
                ' FK02_Search_Toksk returns 0 when the row exists and loads it into
                ' gusrFK02_Toksk. A result of 15 is reported as not registered, and any other
                ' value as a failed check. Both lookups pass the same SiyoAll option and an empty
                ' last argument, so the old-code and new-code checks search the same way.
                If rtn = 0 Then
                    ' Each name part is trimmed before the two are joined with one space; for
                    ' example, 'ABC  ' and ' DEF' give 'ABC DEF', and an empty second part leaves
                    ' a trailing space.
                    wkNm = gusrFK02_Toksk.TOKSK_NM1.Trim + " " + gusrFK02_Toksk.TOKSK_NM2.Trim
                ElseIf rtn = 15 Then
                    '旧コードが未登録の場合エラー
                    PO_ErrMsg = "旧コード [ " + m_ChgList.Item(i).OldCd + "] は登録されていません"
                    ' Exit Try skips RtnVal = 0, so the caller gets -255 along with this message;
                    ' no table has been touched yet for this pair.
                    Exit Try
                Else
                    PO_ErrMsg = "旧コード [ " + m_ChgList.Item(i).OldCd + "] のチェックに失敗しました"
                    Exit Try
                End If

                '新コードチェック（得意先マスタ）
                rtn = FK02_Search_Toksk(m_ChgList.Item(i).NewCd, False, FK02.FK02Siyokbn.SiyoAll, "")
                ' The test is the reverse of the old-code test. A result of 0 (the code exists) is
                ' an error and a negative value is a failed lookup. Any other positive value, such
                ' as 15, means the code is free and processing continues.
                If rtn = 0 Then
                    '該当レコードがあれば、DBの値は使用していないのでヌルクリア不要
                    '新コードが既に登録されている場合エラー
                    PO_ErrMsg = "新コード [ " + m_ChgList.Item(i).NewCd + "] は既に登録されているため指定できません"
                    Exit Try
                ElseIf rtn < 0 Then
                    'エラーの場合
                    PO_ErrMsg = "新コード [ " + m_ChgList.Item(i).NewCd + "] のチェックに失敗しました"
                    Exit Try
                Else
                    '該当レコードがなければ何もしない
                End If

                ' VB reads this as (NewCd.ToLower = OldCd.ToLower) = False, so the case-variant
                ' check runs only when the codes differ beyond letter case. For example, 'ab1' to
                ' 'AB1' skips the check, because the only case-insensitive match would be the old
                ' row that is being renamed.
                If m_ChgList(i).NewCd.ToLower = m_ChgList.Item(i).OldCd.ToLower = False Then
                    Dim Toksk As New CLS_M32_Toksk(gcnnMain)
                    ' CheckCd_Lower can set PO_ErrMsg itself. Only a result of -100 gets the
                    ' case-duplicate message substituted below; any other negative result keeps
                    ' the message CheckCd_Lower left and still stops the run.
                    rtn = Toksk.CheckCd_Lower(m_ChgList.Item(i).NewCd, PO_ErrMsg)
                    If rtn < 0 Then
                        If rtn = -100 Then
                            PO_ErrMsg = "[" & m_ChgList.Item(i).NewCd & "]は大文字・小文字違いの同じコードで登録済みのため、このコードは登録できません"
                        End If
                        Exit Try
                    End If
                End If

                ' Each entry below becomes one lock and one UPDATE of a single column. List order
                ' is processing order, starting with the master column M32_TOKSK.TOKSK_CD.
                wkItem = Nothing
                wkItem.SetValue("M32_TOKSK", "得意先マスタ", "TOKSK_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("D01_MIT_HD", "見積ヘッダ", "TOKSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D06_JYU_HD", "受注ヘッダ", "TOKSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D08_SYUKKA", "出荷データ", "TOKSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D11_URI_HD", "売上ヘッダ", "TOKSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D53_KENSYU_HD", "検収ヘッダ", "TOKSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D71_NYUKN_HD", "入金ヘッダ", "TOKSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D82_SHA_BD", "支払ボディ", "TOKSK_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("DR01_MIT_HD_LOG", "見積履歴ヘッダ", "TOKSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR06_JYU_HD_LOG", "受注履歴ヘッダ", "TOKSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR11_URI_HD_LOG", "売上履歴ヘッダ", "TOKSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR53_KENSYU_HD_LOG", "検収履歴ヘッダ", "TOKSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR71_NYUKN_HD_LOG", "入金履歴ヘッダ", "TOKSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR71_NYUKN_HD_LOG", "入金履歴ヘッダ", "TOKSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR82_SHA_BD_LOG", "支払履歴ボディ", "TOKSK_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("M09_TOKSK_HIN_INSATU", "得意先別印刷用商品コードマスタ", "TOKSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("M33_GENBA", "現場マスタ", "TOKSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("M35_GENBA_IDLE_KIKAN", "現場別遊休期間マスタ", "TOKSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                ' In M42_SIRSK and its log, the code is held in SOUSAI_TOKSK_CD rather than
                ' TOKSK_CD, so these entries name that column explicitly.
                wkItem.SetValue("M42_SIRSK", "仕入先マスタ", "SOUSAI_TOKSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("M52_HIN", "商品マスタ", "TOKSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("M54_TOKSK_HIN_TNK", "得意先別商品単価マスタ", "TOKSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("M91_TOKSK_YOSAN", "得意先予算マスタ", "TOKSK_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("MR32_TOKSK_LOG", "得意先履歴", "TOKSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("MR42_SIRSK_LOG", "仕入先履歴", "SOUSAI_TOKSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("MR52_HIN_LOG", "商品履歴", "TOKSK_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("R11_URINYUKN", "得意先売上入金累計", "TOKSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("R12_SEIQ", "得意先請求累計", "TOKSK_CD")
                w.Add(wkItem)

                ' The same old code is also replaced in SEQSK_CD columns, including
                ' M32_TOKSK.SEQSK_CD, so rows that refer to the changed code through that column
                ' follow the change as well.
                wkItem = Nothing
                wkItem.SetValue("D11_URI_HD", "売上ヘッダ", "SEQSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D71_NYUKN_HD", "入金ヘッダ", "SEQSK_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("DR11_URI_HD_LOG", "売上履歴ヘッダ", "SEQSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR71_NYUKN_HD_LOG", "入金履歴ヘッダ", "SEQSK_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("LU10_SEIQ", "請求締切データ", "SEQSK_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("M32_TOKSK", "得意先マスタ", "SEQSK_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("M63_SEQSK_ZAN", "請求先残高マスタ", "SEQSK_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("MR32_TOKSK_LOG", "得意先履歴", "SEQSK_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("R11_URINYUKN", "得意先売上入金累計", "SEQSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("R12_SEIQ", "得意先請求累計", "SEQSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("R13_KAISYU_YOTEI", "回収予定データ", "SEQSK_CD")
                w.Add(wkItem)

                ' Each target is locked with LockRec immediately before ChangeRec updates it,
                ' rather than locking every table first. A lock or update failure on any entry
                ' stops the run, and the entries already processed stay changed.
                For j As Integer = 0 To w.Count - 1
                    ' Cng receives a copy of the list entry. New on a Structure only produces
                    ' default field values, which the assignment on the next line overwrites.
                    Dim Cng As New typCdChange
                    Cng = w(j)

                    ' No extra condition is passed, so LockRec matches the old code in this column
                    ' across all rows of the current company. For D01-family body tables the lock
                    ' is taken through a header join inside LockRec.
                    rtn = LockRec(Cng.tblNm, Cng.tblJpnNm, Cng.ColNm, m_ChgList.Item(i).OldCd, PO_ErrMsg)
                    If rtn < 0 Then
                        Exit Try
                    End If
                    ' The final empty string is PI_OtherCond, so ChangeRec rewrites every row of
                    ' the company whose column equals the old code, giving the same row set that
                    ' LockRec just selected.
                    rtn = ChangeRec(Cng.tblNm, Cng.tblJpnNm, Cng.ColNm, m_ChgList.Item(i).NewCd, m_ChgList.Item(i).OldCd, PO_ErrMsg, "")
                    If rtn < 0 Then
                        Exit Try
                    End If
                Next

                '運用設定マスタに履歴
                Dim SyoriNm As String = "F70"
                Dim kEY_BIKO As String = ""
                ' The invariant culture keeps '/' and ':' literal whatever the machine's culture
                ' is. Every field is zero-padded to a fixed width and fff adds milliseconds, so
                ' two such strings with the same prefix sort as text in time order.
                Dim BIKOU_1 As String = "コード変更履歴" & "(" & Now.ToString("yyyy/MM/dd HH:mm:ss:fff", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ")"
                ' Names both codes in old-then-new order; for example, old 'A01' and new 'B01'
                ' produce a message that mentions [A01] and then [B01].
                Dim BIKOU_2 As String = "得意先コードを[" + m_ChgList.Item(i).OldCd + "]から[" + m_ChgList.Item(i).NewCd + "]に変更"

                ' The history is written only after every target column for this pair was updated,
                ' so each history entry describes a completed change. m_chgTime and m_inpmanNm are
                ' joined with one space, and wkNm carries the old code's name.
                rtn = FK01_WriteUnyoInfo(SyoriNm, kEY_BIKO, BIKOU_1, BIKOU_2, PO_ErrMsg, False, False,
                                         m_chgTime & " " & m_inpmanNm, wkNm, "", "")
                If rtn < 0 Then
                    ' The helper's own message is kept after the fixed prefix, so the underlying
                    ' cause still reaches the user.
                    PO_ErrMsg = "運用設定マスタへの履歴の書き込みに失敗" + PO_ErrMsg
                    Exit Try
                End If

                'プログレスの更新
                '   次のカーソルに移動
                m_frmSyori.CountUp(0)
                'アプリケーションがメッセージを取り出して処理する（Cancel処理のため必須）
                Application.DoEvents()
                'ユーザからキャンセルされれば終了
                If m_frmSyori.CancelClicked = True Then
                    ' Cancel is checked only between pairs, so a pair that has started always
                    ' finishes its updates and history first. Returning -255 here still leaves the
                    ' earlier pairs changed.
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next

            ' Reached only when every pair passed validation, every update and the history write,
            ' and the user did not cancel.
            RtnVal = 0

        Catch ex As Exception
            ' Frame 0 of a StackTrace built here is this method, so the message shows the
            ' exception text, a blank line, the method's reflected type and the method name.
            Dim st As New StackTrace
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RtnVal

    End Function


    ''' <summary>
    ''' SQLを実行する
    ''' </summary>
    ''' <param name="PI_Sql"></param>
    ''' <param name="PI_TableJpn"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Private Function FncSQLJikko(ByVal PI_Sql As String, PI_TableJpn As String, ByRef PO_ErrMsg As String) As Boolean

        ' Converts the connection's RunSql result to a Boolean. Ok and Inv both count as success.
        ' LockErr produces the busy message and any other result produces the generic update
        ' failure, each naming PI_TableJpn.
        Select Case gcnnMain.RunSql(PI_Sql, 0)
            Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                'RunSql成功
                Return True

            Case Com01Def.Com01Err.LockErr
                'RunSqlロックエラー
                PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。(" & PI_TableJpn & ")"
                Return False

            Case Else
                'RunSqlエラー
                PO_ErrMsg = "更新に失敗しました。（" & PI_TableJpn & ")"
                Return False

        End Select

    End Function

    ''' <summary>
    ''' Changes GENBA_CD values that sit under a parent TOKSK code. Each pair's OyaCd is passed to
    ''' FK02_Search_Genba together with the old and new codes, and every lock and update is
    ''' restricted to rows whose TOKSK_CD equals that parent. There is no case-variant check here.
    ''' The validate, update, log and cancel cycle otherwise matches ChangeTokskCd, with the same
    ''' -255 and 0 results.
    ''' </summary>
    Public Function ChangeGenbaCd(ByRef PO_ErrMsg As String) As Integer
        Dim RtnVal As Integer = -255
        '仮
        Dim rtn As Integer
        Dim sql As New StringBuilder
        ' Holds the two GENBA name parts of the old row, trimmed and joined with one space, for
        ' the history entry.
        Dim wkNm As String                          '現場名
        Dim wkItem As typCdChange                   'チェック用
        Dim w As List(Of typCdChange) = New List(Of typCdChange)

        Try
            PO_ErrMsg = ""

            ' OyaCd comes from the third file column read by ReadFile_Genba; pairs read through
            ' ReadFile have an empty OyaCd.
            For i As Integer = 0 To m_ChgList.Count - 1
                '旧コードチェック（現場マスタ）
                rtn = FK02_Search_Genba(m_ChgList.Item(i).OyaCd, m_ChgList.Item(i).OldCd, False, FK02.FK02Siyokbn.SiyoAll)

                ' The convention is the same as the other FK02 lookups: 0 means found, 15 means
                ' not registered, and anything else is a failed check. The messages repeat the
                ' OyaCd and the old code so the user can locate the offending file line.
                If rtn = 0 Then
                    '該当レコードがあればｔｙｐeデータをマップする。
                    wkNm = gusrFK02_Genba.GENBA_NM1.Trim + " " + gusrFK02_Genba.GENBA_NM2.Trim
                ElseIf rtn = 15 Then
                    '該当レコードがなければ
                    PO_ErrMsg = "旧コード [ " + m_ChgList.Item(i).OldCd + "] は登録されていません（得意先ｺｰﾄﾞ＝" & m_ChgList.Item(i).OyaCd & "、現場ｺｰﾄﾞ＝" & m_ChgList.Item(i).OldCd & "）"
                    Exit Try
                Else
                    PO_ErrMsg = "旧コード [ " + m_ChgList.Item(i).OldCd + "] のチェックに失敗しました（得意先ｺｰﾄﾞ＝" & m_ChgList.Item(i).OyaCd & "、現場ｺｰﾄﾞ＝" & m_ChgList.Item(i).OldCd & "）"
                    Exit Try
                End If

                '新コードチェック（現場マスタ）
                rtn = FK02_Search_Genba(m_ChgList.Item(i).OyaCd, m_ChgList.Item(i).NewCd, False, FK02.FK02Siyokbn.SiyoAll)

                ' The new-code lookup receives the same OyaCd, so the existence check is made
                ' against that parent, which is the same scope the updates below use.
                If rtn = 0 Then
                    '該当レコードがあれば、ﾃﾞｰﾀはﾏｯﾌﾟしない。
                    '新コードが既に登録されている場合エラー
                    PO_ErrMsg = "新コード [ " + m_ChgList.Item(i).NewCd + "] は既に登録されているため指定できません（得意先ｺｰﾄﾞ＝" & m_ChgList.Item(i).OyaCd & "、現場ｺｰﾄﾞ＝" & m_ChgList.Item(i).OldCd & "）"
                    Exit Try
                ElseIf rtn < 0 Then
                    'エラーの場合
                    PO_ErrMsg = "新コード [ " + m_ChgList.Item(i).NewCd + "] のチェックに失敗しました（得意先ｺｰﾄﾞ＝" & m_ChgList.Item(i).OyaCd & "、現場ｺｰﾄﾞ＝" & m_ChgList.Item(i).OldCd & "）"
                    Exit Try
                Else
                    '該当レコードがなければ何もしない
                End If


                ' Thirteen targets, all GENBA_CD columns. Each is updated with the parent filter
                ' added in the loop below, so every table on this list must also have a TOKSK_CD
                ' column or its statement fails.
                wkItem = Nothing
                wkItem.SetValue("M33_GENBA", "現場マスタ", "GENBA_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D01_MIT_HD", "見積ヘッダ", "GENBA_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D06_JYU_HD", "受注ヘッダ", "GENBA_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D08_SYUKKA", "出荷データ", "GENBA_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D11_URI_HD", "売上ヘッダ", "GENBA_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D53_KENSYU_HD", "検収ヘッダ", "GENBA_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("DR01_MIT_HD_LOG", "見積履歴ヘッダ", "GENBA_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR06_JYU_HD_LOG", "受注履歴ヘッダ", "GENBA_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR11_URI_HD_LOG", "売上履歴ヘッダ", "GENBA_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR53_KENSYU_HD_LOG", "検収履歴ヘッダ", "GENBA_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("M35_GENBA_IDLE_KIKAN", "現場別遊休期間マスタ", "GENBA_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("R11_URINYUKN", "得意先売上入金累計", "GENBA_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("R12_SEIQ", "得意先請求累計", "GENBA_CD")
                w.Add(wkItem)

                For j As Integer = 0 To w.Count - 1
                    Dim Cng As New typCdChange
                    Cng = w(j)

                    ' The extra condition doubles any quote in the parent code and ends in AND,
                    ' because LockRec and ChangeRec insert it directly before their KAISYA_CD
                    ' test; for example, parent O'K becomes TOKSK_CD = 'O''K' AND.
                    rtn = LockRec(Cng.tblNm, Cng.tblJpnNm, Cng.ColNm, m_ChgList.Item(i).OldCd, PO_ErrMsg, " TOKSK_CD = '" & Replace(m_ChgList.Item(i).OyaCd, "'", "''") & "' AND ")
                    If rtn < 0 Then
                        Exit Try
                    End If
                    ' The update receives the identical condition, so it rewrites exactly the rows
                    ' that were just locked and leaves GENBA_CD rows under other parents
                    ' unchanged.
                    rtn = ChangeRec(Cng.tblNm, Cng.tblJpnNm, Cng.ColNm, m_ChgList.Item(i).NewCd, m_ChgList.Item(i).OldCd, PO_ErrMsg, " TOKSK_CD = '" & Replace(m_ChgList.Item(i).OyaCd, "'", "''") & "' AND ")
                    If rtn < 0 Then
                        Exit Try
                    End If
                Next

                '運用設定マスタに履歴
                Dim SyoriNm As String = "F70"
                Dim kEY_BIKO As String = ""
                Dim BIKOU_1 As String = "コード変更履歴" & "(" & Now.ToString("yyyy/MM/dd HH:mm:ss:fff", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ")"
                ' The parent code is added to the history text because the updates were scoped by
                ' it, so the same GENBA_CD under a different parent was not changed.
                Dim BIKOU_2 As String = "現場コードを[" + m_ChgList.Item(i).OldCd + "]から[" + m_ChgList.Item(i).NewCd + "]に変更" & " (得意先ｺｰﾄﾞ=" & m_ChgList.Item(i).OyaCd & ")"

                rtn = FK01_WriteUnyoInfo(SyoriNm, kEY_BIKO, BIKOU_1, BIKOU_2, PO_ErrMsg, False, False,
                                         m_chgTime & " " & m_inpmanNm, wkNm, "", "")
                If rtn < 0 Then
                    PO_ErrMsg = "運用設定マスタへの履歴の書き込みに失敗" + PO_ErrMsg
                    Exit Try
                End If

                'プログレスの更新
                '   次のカーソルに移動
                m_frmSyori.CountUp(0)
                'アプリケーションがメッセージを取り出して処理する（Cancel処理のため必須）
                Application.DoEvents()
                'ユーザからキャンセルされれば終了
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next

            ' Set only after every pair's updates and history succeeded without a cancel.
            RtnVal = 0

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RtnVal

    End Function

    ''' <summary>
    ''' Changes SIRSK codes in the same way ChangeTokskCd changes TOKSK codes. The old code must
    ''' exist, the new code must be absent, and a case-variant check runs through CLS_M42_Sirsk.
    ''' Every listed column is then locked and updated before the history write. The list covers
    ''' SIRSK_CD and its prefixed variants, SOUSAI_SIRSK_CD in the TOKSK tables, and then the
    ''' SIHSK_CD columns, all receiving the same old-to-new value.
    ''' </summary>
    Public Function ChangeSirskCd(ByRef PO_ErrMsg As String) As Integer
        Dim RtnVal As Integer = -255
        '仮
        Dim rtn As Integer
        ' Old SIRSK row's two name parts, trimmed and joined with one space, passed to the history
        ' write.
        Dim wkNm As String                          '仕入先名
        Dim wkItem As typCdChange                   'チェック用
        Dim w As List(Of typCdChange) = New List(Of typCdChange)

        Try
            PO_ErrMsg = ""

            For i As Integer = 0 To m_ChgList.Count - 1
                '旧コードチェック（仕入先マスタ）
                rtn = FK02_Search_Sirsk(m_ChgList.Item(i).OldCd, False, FK02.FK02Siyokbn.SiyoAll, "")

                ' A result of 0 has loaded gusrFK02_Sirsk, whose two name fields are combined
                ' below; 15 means not registered and any other value is a failure.
                If rtn = 0 Then
                    '該当レコードがあればｔｙｐeデータをマップする。
                    wkNm = gusrFK02_Sirsk.SIRSK_NM1.Trim + " " + gusrFK02_Sirsk.SIRSK_NM2.Trim
                ElseIf rtn = 15 Then
                    '該当レコードがなければ
                    PO_ErrMsg = "旧コード [ " + m_ChgList.Item(i).OldCd + "] は登録されていません"
                    Exit Try
                Else
                    PO_ErrMsg = "旧コード [ " + m_ChgList.Item(i).OldCd + "] のチェックに失敗しました"
                    Exit Try
                End If

                '新コードチェック（仕入先マスタ）
                rtn = FK02_Search_Sirsk(m_ChgList.Item(i).NewCd, False, FK02.FK02Siyokbn.SiyoAll, "")

                ' The new code must be absent: a result of 0 is a conflict, a negative value is a
                ' failure, and another positive value lets the pair continue.
                If rtn = 0 Then
                    '該当レコードがあれば、ﾃﾞｰﾀはﾏｯﾌﾟしない。
                    '新コードが既に登録されている場合エラー
                    PO_ErrMsg = "新コード [ " + m_ChgList.Item(i).NewCd + "] は既に登録されているため指定できません"
                    Exit Try
                ElseIf rtn < 0 Then
                    'エラーの場合
                    PO_ErrMsg = "新コード [ " + m_ChgList.Item(i).NewCd + "] のチェックに失敗しました"
                    Exit Try
                Else
                    '該当レコードがなければ何もしない
                End If

                ' As with TOKSK, this reads as (lowercase equal) = False, so the case-variant
                ' check is skipped when the codes differ only in letter case.
                If m_ChgList(i).NewCd.ToLower = m_ChgList.Item(i).OldCd.ToLower = False Then
                    Dim Sirsk As New CLS_M42_Sirsk(gcnnMain)
                    ' Only -100 is rewritten to the case-duplicate message; other negative results
                    ' keep the message CheckCd_Lower supplied.
                    rtn = Sirsk.CheckCd_Lower(m_ChgList.Item(i).NewCd, PO_ErrMsg)
                    If rtn < 0 Then
                        If rtn = -100 Then
                            PO_ErrMsg = "[" & m_ChgList.Item(i).NewCd & "]は大文字・小文字違いの同じコードで登録済みのため、このコードは登録できません"
                        End If
                        Exit Try
                    End If
                End If


                ' The list starts with the master column M42_SIRSK.SIRSK_CD. Tables that store the
                ' code in several columns, such as D53_KENSYU_HD with three HANBAI_n_SIRSK_CD
                ' columns, get one entry per column, because each ChangeRec call rewrites a single
                ' column.
                wkItem = Nothing
                wkItem.SetValue("M42_SIRSK", "仕入先マスタ", "SIRSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D02_MIT_BD", "見積ボディ", "SIRSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D07_JYU_BD", "受注ボディ", "SIRSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D08_SYUKKA", "出荷データ", "SIRSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D12_URI_BD", "売上ボディ", "SIRSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D21_HTU_HD", "発注ヘッダ", "SIRSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D31_SIR_HD", "仕入ヘッダ", "SIRSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D53_KENSYU_HD", "検収ヘッダ", "HANBAI_1_SIRSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D53_KENSYU_HD", "検収ヘッダ", "HANBAI_2_SIRSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D53_KENSYU_HD", "検収ヘッダ", "HANBAI_3_SIRSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D54_KENSYU_BD", "検収ボディ", "MESSON_SIRSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D54_KENSYU_BD", "検収ボディ", "SIRSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D54_KENSYU_BD", "検収ボディ", "ZENSON_SIRSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D54_KENSYU_BD_SEIBI", "検収ボディ整備詳細", "SIRSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D58_SEIBIURI_BD", "整備売上ボディ", "MESSON_SIRSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D58_SEIBIURI_BD", "整備売上ボディ", "ZENSON_SIRSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D58_SEIBIURI_BD_SEIBI", "整備売上ボディ整備詳細", "SIRSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D72_NYUKN_BD", "入金ボディ", "SIRSK_CD")
                w.Add(wkItem)
                ' No reset precedes this SetValue, which still produces a complete entry because
                ' SetValue assigns all three fields.
                wkItem.SetValue("D81_SHA_HD", "支払ヘッダ", "SIRSK_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("DR02_MIT_BD_LOG", "見積履歴ボディ", "SIRSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR07_JYU_BD_LOG", "受注履歴ボディ", "SIRSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR12_URI_BD_LOG", "売上履歴ボディ", "SIRSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR21_HTU_HD_LOG", "発注履歴ヘッダ", "SIRSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR31_SIR_HD_LOG", "仕入履歴ヘッダ", "SIRSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR53_KENSYU_HD_LOG", "検収履歴ヘッダ", "HANBAI_1_SIRSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR53_KENSYU_HD_LOG", "検収履歴ヘッダ", "HANBAI_2_SIRSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR53_KENSYU_HD_LOG", "検収履歴ヘッダ", "HANBAI_3_SIRSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR54_KENSYU_BD_LOG", "検収履歴ボディ", "MESSON_SIRSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR54_KENSYU_BD_LOG", "検収履歴ボディ", "SIRSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR54_KENSYU_BD_LOG", "検収履歴ボディ", "ZENSON_SIRSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR54_KENSYU_BD_SEIBI_LOG", "検収履歴ボディ整備詳細", "SIRSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR58_SEIBIURI_BD_LOG", "整備売上履歴ボディ", "MESSON_SIRSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR58_SEIBIURI_BD_LOG", "整備売上履歴ボディ", "ZENSON_SIRSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR58_SEIBIURI_BD_SEIBI_LOG", "整備売上履歴ボディ整備詳細", "SIRSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR72_NYUKN_BD_LOG", "入金履歴ボディ", "SIRSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR81_SHA_HD_LOG", "支払履歴ヘッダ", "SIRSK_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("M10_SIRSK_HIN_INSATU", "仕入先別印刷用商品ｺｰﾄﾞマスタ", "SIRSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                ' In the TOKSK master and its log the code sits in SOUSAI_SIRSK_CD, so those rows
                ' follow the SIRSK change as well.
                wkItem.SetValue("M32_TOKSK", "得意先マスタ", "SOUSAI_SIRSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("M52_HIN", "商品マスタ", "SIRSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("M55_SIRSK_HIN_TNK", "仕入先別商品単価マスタ", "SIRSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("M71_SEIBI_TANKA", "整備単価マスタ", "SIRSK_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("MR32_TOKSK_LOG", "得意先履歴", "SOUSAI_SIRSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("MR42_SIRSK_LOG", "仕入先履歴", "SIRSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("MR52_HIN_LOG", "商品履歴", "SIRSK_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("R21_SIRSHA", "仕入先仕入支払累計", "SIRSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("R22_SIHA", "仕入先支払累計", "SIRSK_CD")
                w.Add(wkItem)

                ' From here the same old code is written into SIHSK_CD columns, including
                ' M42_SIRSK.SIHSK_CD, so rows that point at the changed code through that column
                ' follow it.
                wkItem = Nothing
                wkItem.SetValue("D21_HTU_HD", "発注ヘッダ", "SIHSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D31_SIR_HD", "仕入ヘッダ", "SIHSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D81_SHA_HD", "支払ヘッダ", "SIHSK_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("DR21_HTU_HD_LOG", "発注履歴ヘッダ", "SIHSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR31_SIR_HD_LOG", "仕入履歴ヘッダ", "SIHSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR81_SHA_HD_LOG", "支払履歴ヘッダ", "SIHSK_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("LS10_SIHA", "支払締切データ", "SIHSK_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("M42_SIRSK", "仕入先マスタ", "SIHSK_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("M64_SIHSK_ZAN", "支払先残高マスタ", "SIHSK_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("MR42_SIRSK_LOG", "仕入先履歴", "SIHSK_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("R21_SIRSHA", "仕入先仕入支払累計", "SIHSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("R22_SIHA", "仕入先支払累計", "SIHSK_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("R23_KESAI_YOTEI", "決済予定データ", "SIHSK_CD")
                w.Add(wkItem)

                ' For D02_MIT_BD, D07_JYU_BD, D72_NYUKN_BD and D81_SHA_HD on this list, LockRec
                ' takes UPDLOCK on the header side of a join. Every other entry locks the target
                ' table's own rows.
                For j As Integer = 0 To w.Count - 1
                    Dim Cng As New typCdChange
                    Cng = w(j)

                    rtn = LockRec(Cng.tblNm, Cng.tblJpnNm, Cng.ColNm, m_ChgList.Item(i).OldCd, PO_ErrMsg)
                    If rtn < 0 Then
                        Exit Try
                    End If
                    rtn = ChangeRec(Cng.tblNm, Cng.tblJpnNm, Cng.ColNm, m_ChgList.Item(i).NewCd, m_ChgList.Item(i).OldCd, PO_ErrMsg, "")
                    If rtn < 0 Then
                        Exit Try
                    End If
                Next

                '運用設定マスタに履歴
                Dim SyoriNm As String = "F70"
                Dim kEY_BIKO As String = ""
                Dim BIKOU_1 As String = "コード変更履歴" & "(" & Now.ToString("yyyy/MM/dd HH:mm:ss:fff", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ")"
                ' Names both codes in the history text, old first and new second.
                Dim BIKOU_2 As String = "仕入先コードを[" + m_ChgList.Item(i).OldCd + "]から[" + m_ChgList.Item(i).NewCd + "]に変更"

                ' Runs only after all columns for the pair succeeded; wkNm is the SIRSK name found
                ' by the old-code lookup.
                rtn = FK01_WriteUnyoInfo(SyoriNm, kEY_BIKO, BIKOU_1, BIKOU_2, PO_ErrMsg, False, False,
                                         m_chgTime & " " & m_inpmanNm, wkNm, "", "")
                If rtn < 0 Then
                    PO_ErrMsg = "運用設定マスタへの履歴の書き込みに失敗" + PO_ErrMsg
                    Exit Try
                End If

                'プログレスの更新
                '   次のカーソルに移動
                m_frmSyori.CountUp(0)
                'アプリケーションがメッセージを取り出して処理する（Cancel処理のため必須）
                Application.DoEvents()
                'ユーザからキャンセルされれば終了
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next

            RtnVal = 0

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RtnVal

    End Function

    ''' <summary>
    ''' Changes HIN codes. It validates through FK02_Search_Hin, passing Nothing as its third
    ''' argument for both lookups, and runs a case-variant check through CLS_M52_Hin. It then
    ''' rewrites the code in every HIN_CD-style column listed, including ten accessory columns and
    ''' the structure tables. The per-pair cycle, results and cancel handling are the same as in
    ''' ChangeTokskCd.
    ''' </summary>
    Public Function ChangeHinCd(ByRef PO_ErrMsg As String) As Integer
        Dim RtnVal As Integer = -255
        '仮
        Dim rtn As Integer
        ' Holds the trimmed HIN_NM of the old row; HIN names come from a single field, unlike the
        ' two-part names used for TOKSK and SIRSK.
        Dim wkNm As String                          '商品名
        Dim wkItem As typCdChange                   'チェック用
        Dim w As List(Of typCdChange) = New List(Of typCdChange)

        Try
            PO_ErrMsg = ""

            For i As Integer = 0 To m_ChgList.Count - 1

                '旧コードチェック（商品マスタ）
                rtn = FK02_Search_Hin(m_ChgList.Item(i).OldCd, False, Nothing, FK02.FK02Siyokbn.SiyoAll)
                ' A result of 0 fills gusrFK02_Hin; 15 is reported as not registered and any other
                ' value as a failed check.
                If rtn = 0 Then
                    wkNm = gusrFK02_Hin.HIN_NM.Trim
                ElseIf rtn = 15 Then
                    '旧コードが未登録の場合エラー
                    PO_ErrMsg = "旧コード [ " + m_ChgList.Item(i).OldCd + "] は登録されていません"
                    Exit Try
                Else
                    PO_ErrMsg = "旧コード [ " + m_ChgList.Item(i).OldCd + "] のチェックに失敗しました"
                    Exit Try
                End If

                '新コードチェック（商品マスタ）
                rtn = FK02_Search_Hin(m_ChgList.Item(i).NewCd, False, Nothing, FK02.FK02Siyokbn.SiyoAll)
                ' The new code must be free: 0 is a conflict, a negative value is a failure, and
                ' another positive value continues.
                If rtn = 0 Then
                    '新コードが既に登録されている場合エラー
                    PO_ErrMsg = "新コード [ " + m_ChgList.Item(i).NewCd + "] は既に登録されているため指定できません"
                    Exit Try
                ElseIf rtn < 0 Then
                    'エラーの場合
                    PO_ErrMsg = "新コード [ " + m_ChgList.Item(i).NewCd + "] のチェックに失敗しました"
                    Exit Try
                Else
                    '該当レコードがなければ何もしない
                End If

                ' This check is skipped when old and new differ only in letter case, for the same
                ' operator-precedence reason as in ChangeTokskCd.
                If m_ChgList(i).NewCd.ToLower = m_ChgList.Item(i).OldCd.ToLower = False Then
                    Dim Hin As New CLS_M52_Hin(gcnnMain)
                    ' A result of -100 gets the case-duplicate message; other negative results
                    ' keep CheckCd_Lower's own message.
                    rtn = Hin.CheckCd_Lower(m_ChgList.Item(i).NewCd, PO_ErrMsg)
                    If rtn < 0 Then
                        If rtn = -100 Then
                            PO_ErrMsg = "[" & m_ChgList.Item(i).NewCd & "]は大文字・小文字違いの同じコードで登録済みのため、このコードは登録できません"
                        End If
                        Exit Try
                    End If
                End If

                'ここから更新対象

                wkItem = Nothing
                ' The master column M52_HIN.HIN_CD comes first; M52_HIN appears again later for
                ' its accessory columns and for the JIGYOU-independent references.
                wkItem.SetValue("M52_HIN", "商品マスタ", "HIN_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("D02_MIT_BD", "見積ボディ", "HIN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D07_JYU_BD", "受注ボディ", "HIN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D08_SYUKKA", "出荷データ", "HIN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D12_URI_BD", "売上ボディ", "HIN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D22_HTU_BD", "発注ボディ", "HIN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D32_SIR_BD", "仕入ボディ", "HIN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D42_NYUSYU_BD", "入出庫ボディ", "HIN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                ' D53_KENSYU_HD holds up to three HANBAI_n_HIN_CD columns, and each gets its own
                ' entry because one ChangeRec call updates one column.
                wkItem.SetValue("D53_KENSYU_HD", "検収ヘッダ", "HANBAI_1_HIN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D53_KENSYU_HD", "検収ヘッダ", "HANBAI_2_HIN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D53_KENSYU_HD", "検収ヘッダ", "HANBAI_3_HIN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D54_KENSYU_BD", "検収ボディ", "HIN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D54_KENSYU_BD", "検収ボディ", "MESSON_HIN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D54_KENSYU_BD", "検収ボディ", "ZENSON_HIN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D56_SEIBI_BD", "整備完了ボディ", "HIN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem = Nothing
                wkItem.SetValue("D58_SEIBIURI_BD", "整備売上ボディ", "MESSON_HIN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D58_SEIBIURI_BD", "整備売上ボディ", "ZENSON_HIN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D58_SEIBIURI_BD_SEIBI", "整備売上ボディ整備詳細", "HIN_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("DR02_MIT_BD_LOG", "見積履歴ボディ", "HIN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR07_JYU_BD_LOG", "受注履歴ボディ", "HIN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR12_URI_BD_LOG", "売上履歴ボディ", "HIN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR22_HTU_BD_LOG", "発注履歴ボディ", "HIN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR32_SIR_BD_LOG", "仕入履歴ボディ", "HIN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR42_NYUSYU_BD_LOG", "入出庫履歴ボディ", "HIN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR53_KENSYU_HD_LOG", "検収履歴ヘッダ", "HANBAI_1_HIN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR53_KENSYU_HD_LOG", "検収履歴ヘッダ", "HANBAI_2_HIN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR53_KENSYU_HD_LOG", "検収履歴ヘッダ", "HANBAI_3_HIN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR54_KENSYU_BD_LOG", "検収履歴ボディ", "HIN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR54_KENSYU_BD_LOG", "検収履歴ボディ", "MESSON_HIN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR54_KENSYU_BD_LOG", "検収履歴ボディ", "ZENSON_HIN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR54_KENSYU_BD_SEIBI_LOG", "検収履歴ボディ整備詳細", "HIN_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("DR56_SEIBI_BD_LOG", "整備完了履歴ボディ", "HIN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem = Nothing
                wkItem.SetValue("DR58_SEIBIURI_BD_LOG", "整備売上履歴ボディ", "MESSON_HIN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR58_SEIBIURI_BD_LOG", "整備売上履歴ボディ", "ZENSON_HIN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR58_SEIBIURI_BD_SEIBI_LOG", "整備売上履歴ボディ整備詳細", "HIN_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("M09_TOKSK_HIN_INSATU", "得意先別印刷用商品コードマスタ", "HIN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("M10_SIRSK_HIN_INSATU", "仕入先別印刷用商品コードマスタ", "HIN_CD")
                w.Add(wkItem)
                ' Adds ten entries, HIN_CD_ACCESSORY_1 through HIN_CD_ACCESSORY_10 (CStr(k) yields
                ' '1' to '10'), so an item referenced as any accessory of another M52_HIN row is
                ' renamed there too.
                For k As Integer = 1 To 10
                    wkItem = Nothing
                    wkItem.SetValue("M52_HIN", "商品マスタ", "HIN_CD_ACCESSORY_" & CStr(k))
                    w.Add(wkItem)
                Next
                wkItem = Nothing
                wkItem.SetValue("M53_SOUKO_HIN", "倉庫別商品マスタ", "HIN_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("M54_TOKSK_HIN_TNK", "得意先別商品単価マスタ", "HIN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("M55_SIRSK_HIN_TNK", "仕入先別商品単価マスタ", "HIN_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("M57_TANPIN", "単品マスタ", "HIN_CD")
                w.Add(wkItem)

                wkItem = Nothing
                ' The code is replaced in KANSEIHIN_CD of both M59_KOUSEI_HIN_H and
                ' M60_KOUSEI_HIN_B, and in HIN_CD of M60_KOUSEI_HIN_B, so the item is renamed in
                ' all three of those columns.
                wkItem.SetValue("M59_KOUSEI_HIN_H", "構成商品マスタヘッダ", "KANSEIHIN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("M60_KOUSEI_HIN_B", "構成商品マスタボディ", "KANSEIHIN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("M60_KOUSEI_HIN_B", "構成商品マスタボディ", "HIN_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("M95_HIN_YOSAN", "商品予算マスタ", "HIN_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("MR52_HIN_LOG", "商品履歴", "HIN_CD")
                w.Add(wkItem)
                ' Mirrors the ten accessory columns in MR52_HIN_LOG. The display name given here
                ' appears only in lock or update error messages.
                For k As Integer = 1 To 10
                    wkItem = Nothing
                    wkItem.SetValue("MR52_HIN_LOG", "商品マスタ", "HIN_CD_ACCESSORY_" & CStr(k))
                    w.Add(wkItem)
                Next

                wkItem = Nothing
                wkItem.SetValue("R31_SOUKO_HIN", "倉庫別商品累計", "HIN_CD")
                w.Add(wkItem)

                ' On this list, D02_MIT_BD, D07_JYU_BD and D42_NYUSYU_BD are locked through their
                ' header tables inside LockRec; the other entries lock their own rows.
                For j As Integer = 0 To w.Count - 1
                    Dim Cng As New typCdChange
                    Cng = w(j)

                    rtn = LockRec(Cng.tblNm, Cng.tblJpnNm, Cng.ColNm, m_ChgList.Item(i).OldCd, PO_ErrMsg)
                    If rtn < 0 Then
                        Exit Try
                    End If
                    rtn = ChangeRec(Cng.tblNm, Cng.tblJpnNm, Cng.ColNm, m_ChgList.Item(i).NewCd, m_ChgList.Item(i).OldCd, PO_ErrMsg, "")
                    If rtn < 0 Then
                        Exit Try
                    End If
                Next

                '運用設定マスタに履歴
                Dim SyoriNm As String = "F70"
                Dim kEY_BIKO As String = ""
                Dim BIKOU_1 As String = "コード変更履歴" & "(" & Now.ToString("yyyy/MM/dd HH:mm:ss:fff", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ")"
                ' The history text names the old and new HIN codes; wkNm adds the item name for
                ' the same entry.
                Dim BIKOU_2 As String = "商品コードを[" + m_ChgList.Item(i).OldCd + "]から[" + m_ChgList.Item(i).NewCd + "]に変更"

                rtn = FK01_WriteUnyoInfo(SyoriNm, kEY_BIKO, BIKOU_1, BIKOU_2, PO_ErrMsg, False, False,
                                         m_chgTime & " " & m_inpmanNm, wkNm, "", "")
                If rtn < 0 Then
                    PO_ErrMsg = "運用設定マスタへの履歴の書き込みに失敗" + PO_ErrMsg
                    Exit Try
                End If

                'プログレスの更新
                '   次のカーソルに移動
                m_frmSyori.CountUp(0)
                'アプリケーションがメッセージを取り出して処理する（Cancel処理のため必須）
                Application.DoEvents()
                'ユーザからキャンセルされれば終了
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next

            RtnVal = 0

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RtnVal

    End Function

    ''' <summary>
    ''' Changes SOUKO codes. Both lookups call FK02_Search_Souko with True as the fourth argument,
    ''' and there is no case-variant check. The targets include paired NYUSOUKO_CD and SYUSOUKO_CD
    ''' columns and M57_TANPIN's SOUKO_CD and SOUKO_CD_NOW, each updated separately. The per-pair
    ''' cycle otherwise matches ChangeTokskCd.
    ''' </summary>
    Public Function ChangeSoukoCd(ByRef PO_ErrMsg As String) As Integer
        Dim RtnVal As Integer = -255
        '仮
        Dim rtn As Integer
        Dim wkNm As String                          '倉庫名
        Dim wkItem As typCdChange                   'チェック用
        Dim w As List(Of typCdChange) = New List(Of typCdChange)

        Try
            PO_ErrMsg = ""

            For i As Integer = 0 To m_ChgList.Count - 1
                '旧コードチェック（倉庫マスタ）
                rtn = FK02_Search_Souko(m_ChgList.Item(i).OldCd, False, FK02.FK02Siyokbn.SiyoAll, True)

                ' A result of 0 loads gusrFK02_Souko, and its trimmed SOUKO_NM becomes the history
                ' name; 15 means not registered and anything else is a failure.
                If rtn = 0 Then
                    '該当レコードがあればｔｙｐeデータをマップする。
                    wkNm = gusrFK02_Souko.SOUKO_NM.Trim
                ElseIf rtn = 15 Then
                    '該当レコードがなければ
                    PO_ErrMsg = "旧コード [ " + m_ChgList.Item(i).OldCd + "] は登録されていません"
                    Exit Try
                Else
                    PO_ErrMsg = "旧コード [ " + m_ChgList.Item(i).OldCd + "] のチェックに失敗しました"
                    Exit Try
                End If

                '新コードチェック（倉庫マスタ）
                rtn = FK02_Search_Souko(m_ChgList.Item(i).NewCd, False, FK02.FK02Siyokbn.SiyoAll, True)

                ' The new code must be absent: 0 stops the run, a negative value is a failure, and
                ' another positive value continues.
                If rtn = 0 Then
                    '新コードが既に登録されている場合エラー
                    PO_ErrMsg = "新コード [ " + m_ChgList.Item(i).NewCd + "] は既に登録されているため指定できません"
                    Exit Try
                ElseIf rtn < 0 Then
                    'エラーの場合
                    PO_ErrMsg = "新コード [ " + m_ChgList.Item(i).NewCd + "] のチェックに失敗しました"
                    Exit Try
                Else
                    '該当レコードがなければ何もしない
                End If
                ' M50_SOUKO.SOUKO_CD is the first target, followed by transaction, log and master
                ' tables in the order listed.
                wkItem = Nothing
                wkItem.SetValue("M50_SOUKO", "倉庫マスタ", "SOUKO_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("D02_MIT_BD", "見積ボディ", "SOUKO_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D07_JYU_BD", "受注ボディ", "SOUKO_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D08_SYUKKA", "出荷データ", "SOUKO_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D12_URI_BD", "売上ボディ", "SOUKO_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D13_HENKYAK", "返却データ", "SOUKO_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D22_HTU_BD", "発注ボディ", "SOUKO_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("D32_SIR_BD", "仕入ボディ", "SOUKO_CD")
                w.Add(wkItem)

                wkItem = Nothing
                ' D41_NYUSYU_HD stores the code in two columns, NYUSOUKO_CD and SYUSOUKO_CD; both
                ' are rewritten, so a row whose two columns both hold the old code gets both
                ' changed.
                wkItem.SetValue("D41_NYUSYU_HD", "入出庫ヘッダ", "NYUSOUKO_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("D41_NYUSYU_HD", "入出庫ヘッダ", "SYUSOUKO_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("D42_NYUSYU_BD", "入出庫ボディ", "SOUKO_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("D53_KENSYU_HD", "検収ヘッダ", "SOUKO_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D55_SEIBI_HD", "整備完了ヘッダ", "SOUKO_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("DR02_MIT_BD_LOG", "見積履歴ボディ", "SOUKO_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR07_JYU_BD_LOG", "受注履歴ボディボディ", "SOUKO_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR12_URI_BD_LOG", "売上履歴ボディ", "SOUKO_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("DR22_HTU_BD_LOG", "発注履歴ボディ", "SOUKO_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("DR32_SIR_BD_LOG", "仕入履歴ボディ", "SOUKO_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("DR41_NYUSYU_HD_LOG", "入出庫履歴ヘッダ", "NYUSOUKO_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR41_NYUSYU_HD_LOG", "入出庫履歴ヘッダ", "SYUSOUKO_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR42_NYUSYU_BD_LOG", "入出庫履歴ボディ", "SOUKO_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("DR53_KENSYU_HD_LOG", "検収履歴ヘッダ", "SOUKO_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("DR55_SEIBI_HD_LOG", "整備完了履歴ヘッダ", "SOUKO_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("M20_JIGYOUSYO", "事業所マスタ", "SOUKO_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("M53_SOUKO_HIN", "倉庫別商品マスタ", "SOUKO_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("M57_TANPIN", "単品マスタ", "SOUKO_CD")
                w.Add(wkItem)
                wkItem = Nothing
                ' M57_TANPIN carries the code in both SOUKO_CD and SOUKO_CD_NOW, so each column
                ' needs its own entry.
                wkItem.SetValue("M57_TANPIN", "単品マスタ", "SOUKO_CD_NOW")
                w.Add(wkItem)


                wkItem = Nothing
                wkItem.SetValue("R31_SOUKO_HIN", "倉庫別商品累計", "SOUKO_CD")
                w.Add(wkItem)

                ' D02_MIT_BD, D07_JYU_BD and D42_NYUSYU_BD on this list are locked through header
                ' joins in LockRec; the rest lock their own rows.
                For j As Integer = 0 To w.Count - 1
                    Dim Cng As New typCdChange
                    Cng = w(j)

                    rtn = LockRec(Cng.tblNm, Cng.tblJpnNm, Cng.ColNm, m_ChgList.Item(i).OldCd, PO_ErrMsg)
                    If rtn < 0 Then
                        Exit Try
                    End If
                    rtn = ChangeRec(Cng.tblNm, Cng.tblJpnNm, Cng.ColNm, m_ChgList.Item(i).NewCd, m_ChgList.Item(i).OldCd, PO_ErrMsg, "")
                    If rtn < 0 Then
                        Exit Try
                    End If
                Next

                '運用設定マスタに履歴
                Dim SyoriNm As String = "F70"
                Dim kEY_BIKO As String = ""
                Dim BIKOU_1 As String = "コード変更履歴" & "(" & Now.ToString("yyyy/MM/dd HH:mm:ss:fff", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ")"
                Dim BIKOU_2 As String = "倉庫コードを[" + m_ChgList.Item(i).OldCd + "]から[" + m_ChgList.Item(i).NewCd + "]に変更"

                rtn = FK01_WriteUnyoInfo(SyoriNm, kEY_BIKO, BIKOU_1, BIKOU_2, PO_ErrMsg, False, False,
                                             m_chgTime & " " & m_inpmanNm, wkNm, "", "")
                If rtn < 0 Then
                    PO_ErrMsg = "運用設定マスタへの履歴の書き込みに失敗" + PO_ErrMsg
                    Exit Try
                End If

                'プログレスの更新
                '   次のカーソルに移動
                m_frmSyori.CountUp(0)
                'アプリケーションがメッセージを取り出して処理する（Cancel処理のため必須）
                Application.DoEvents()
                'ユーザからキャンセルされれば終了
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next

            RtnVal = 0

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RtnVal

    End Function

    ''' <summary>
    ''' Changes JIGYOU codes. FK02_Search_Jigyou takes only the code and False, and there is no
    ''' case-variant check. The code is rewritten in JIGYOU_CD of the master, the transaction
    ''' headers and their logs, the related masters, the running totals, and
    ''' M57_TANPIN.SYOZOKU_JIGYOU_CD. The cycle of validate, lock and update, log, progress and
    ''' cancel check matches ChangeTokskCd.
    ''' </summary>
    Public Function ChangeJigyouCd(ByRef PO_ErrMsg As String) As Integer
        Dim RtnVal As Integer = -255
        '仮
        Dim rtn As Integer
        Dim wkNm As String                          '事業所名
        Dim wkItem As typCdChange                   'チェック用
        Dim w As List(Of typCdChange) = New List(Of typCdChange)

        Try
            PO_ErrMsg = ""

            For i As Integer = 0 To m_ChgList.Count - 1

                '旧コードチェック（事業所マスタ）
                rtn = FK02_Search_Jigyou(m_ChgList.Item(i).OldCd, False)

                ' A result of 0 fills gusrFK02_Jigyou, and its trimmed JIGYOU_NM is used for the
                ' history; 15 means not registered and any other value is a failure.
                If rtn = 0 Then
                    '該当レコードがあればｔｙｐeデータをマップする。
                    wkNm = gusrFK02_Jigyou.JIGYOU_NM.Trim
                ElseIf rtn = 15 Then
                    '該当レコードがなければ
                    PO_ErrMsg = "旧コード [ " + m_ChgList.Item(i).OldCd + "] は登録されていません"
                    Exit Try
                Else
                    PO_ErrMsg = "旧コード [ " + m_ChgList.Item(i).OldCd + "] のチェックに失敗しました"
                    Exit Try
                End If

                '新コードチェック
                rtn = FK02_Search_Jigyou(m_ChgList.Item(i).NewCd, False)

                ' The new JIGYOU code must not exist: 0 is a conflict, a negative value is a
                ' failure, and another positive value continues.
                If rtn = 0 Then
                    '新コードが既に登録されている場合エラー
                    PO_ErrMsg = "新コード [ " + m_ChgList.Item(i).NewCd + "] は既に登録されているため指定できません"
                    Exit Try
                ElseIf rtn < 0 Then
                    'エラーの場合
                    PO_ErrMsg = "新コード [ " + m_ChgList.Item(i).NewCd + "] のチェックに失敗しました"
                    Exit Try
                Else
                    '該当レコードがなければ何もしない
                End If

                ' The master column M20_JIGYOUSYO.JIGYOU_CD is listed first; the headers then
                ' follow, each with one JIGYOU_CD column.
                wkItem = Nothing
                wkItem.SetValue("M20_JIGYOUSYO", "事業所マスタ", "JIGYOU_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D01_MIT_HD", "見積ヘッダ", "JIGYOU_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D06_JYU_HD", "受注ヘッダ", "JIGYOU_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D11_URI_HD", "売上ヘッダ", "JIGYOU_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D21_HTU_HD", "発注ヘッダ", "JIGYOU_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D31_SIR_HD", "仕入ヘッダ", "JIGYOU_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D41_NYUSYU_HD", "入出庫ヘッダ", "JIGYOU_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D53_KENSYU_HD", "検収ヘッダ", "JIGYOU_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D55_SEIBI_HD", "整備完了ヘッダ", "JIGYOU_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D57_SEIBIURI_HD", "整備売上ヘッダ", "JIGYOU_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D71_NYUKN_HD", "入金ヘッダ", "JIGYOU_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D81_SHA_HD", "支払ヘッダ", "JIGYOU_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("DR01_MIT_HD_LOG", "見積履歴ヘッダ", "JIGYOU_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR06_JYU_HD_LOG", "受注履歴ヘッダ", "JIGYOU_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR11_URI_HD_LOG", "売上履歴ヘッダ", "JIGYOU_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR21_HTU_HD_LOG", "発注履歴ボディ", "JIGYOU_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR31_SIR_HD_LOG", "仕入履歴ヘッダ", "JIGYOU_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR41_NYUSYU_HD_LOG", "入出庫履歴ヘッダ", "JIGYOU_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR53_KENSYU_HD_LOG", "検収履歴ヘッダ", "JIGYOU_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR55_SEIBI_HD_LOG", "整備完了履歴ヘッダ", "JIGYOU_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR57_SEIBIURI_HD_LOG", "整備売上履歴ヘッダ", "JIGYOU_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR71_NYUKN_HD_LOG", "入金履歴ヘッダ", "JIGYOU_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR81_SHA_HD_LOG", "支払履歴ヘッダ", "JIGYOU_CD")
                w.Add(wkItem)

                wkItem = Nothing
                ' LU10_SEIQ is locked by selecting KAISYA_CD rather than CNTER; see the matching
                ' case in LockRec.
                wkItem.SetValue("LU10_SEIQ", "請求締切データ", "JIGYOU_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("M28_BUKA", "部課マスタ", "JIGYOU_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("M32_TOKSK", "得意先マスタ", "JIGYOU_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("M42_SIRSK", "仕入先マスタ", "JIGYOU_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("M52_HIN", "商品マスタ", "JIGYOU_CD")
                w.Add(wkItem)
                wkItem = Nothing
                ' In M57_TANPIN the code is stored in SYOZOKU_JIGYOU_CD rather than JIGYOU_CD.
                wkItem.SetValue("M57_TANPIN", "単品M", "SYOZOKU_JIGYOU_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("MR32_TOKSK_LOG", "得意先履歴", "JIGYOU_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("MR42_SIRSK_LOG", "仕入先履歴", "JIGYOU_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("MR52_HIN_LOG", "商品履歴", "JIGYOU_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("R11_URINYUKN", "得意先売上入金累計", "JIGYOU_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("R12_SEIQ", "得意先請求累計", "JIGYOU_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("R21_SIRSHA", "仕入先仕入支払累計", "JIGYOU_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("R22_SIHA", "仕入先支払累計", "JIGYOU_CD")
                w.Add(wkItem)

                ' Among these targets, D81_SHA_HD goes through LockRec's header-join branch, and
                ' LU10_SEIQ through the KAISYA_CD branch.
                For j As Integer = 0 To w.Count - 1
                    Dim Cng As New typCdChange
                    Cng = w(j)

                    rtn = LockRec(Cng.tblNm, Cng.tblJpnNm, Cng.ColNm, m_ChgList.Item(i).OldCd, PO_ErrMsg)
                    If rtn < 0 Then
                        Exit Try
                    End If
                    rtn = ChangeRec(Cng.tblNm, Cng.tblJpnNm, Cng.ColNm, m_ChgList.Item(i).NewCd, m_ChgList.Item(i).OldCd, PO_ErrMsg, "")
                    If rtn < 0 Then
                        Exit Try
                    End If
                Next

                '運用設定マスタに履歴
                Dim SyoriNm As String = "F70"
                Dim kEY_BIKO As String = ""
                Dim BIKOU_1 As String = "コード変更履歴" & "(" & Now.ToString("yyyy/MM/dd HH:mm:ss:fff", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ")"
                Dim BIKOU_2 As String = "事業所コードを[" + m_ChgList.Item(i).OldCd + "]から[" + m_ChgList.Item(i).NewCd + "]に変更"

                rtn = FK01_WriteUnyoInfo(SyoriNm, kEY_BIKO, BIKOU_1, BIKOU_2, PO_ErrMsg, False, False,
                                             m_chgTime & " " & m_inpmanNm, wkNm, "", "")
                If rtn < 0 Then
                    PO_ErrMsg = "運用設定マスタへの履歴の書き込みに失敗" + PO_ErrMsg
                    Exit Try
                End If

                'プログレスの更新
                '   次のカーソルに移動
                m_frmSyori.CountUp(0)
                'アプリケーションがメッセージを取り出して処理する（Cancel処理のため必須）
                Application.DoEvents()
                'ユーザからキャンセルされれば終了
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next

            RtnVal = 0

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RtnVal

    End Function

    ''' <summary>
    ''' Changes BUKA codes. It uses FK02_Search_Buka with an empty third argument for both lookups
    ''' and has no case-variant check. The targets are BUKA_CD in M28_BUKA, the transaction headers
    ''' and their logs, and M29_TANTO. The per-pair cycle, results and cancel handling match
    ''' ChangeTokskCd.
    ''' </summary>
    Public Function ChangeBukaCd(ByRef PO_ErrMsg As String) As Integer
        Dim RtnVal As Integer = -255
        '仮
        Dim rtn As Integer
        Dim wkNm As String                          '部課名
        Dim wkItem As typCdChange                   'チェック用
        Dim w As List(Of typCdChange) = New List(Of typCdChange)

        Try
            PO_ErrMsg = ""

            For i As Integer = 0 To m_ChgList.Count - 1

                '旧コードチェック（部課マスタ）
                rtn = FK02_Search_Buka(m_ChgList.Item(i).OldCd, False, "")

                ' A result of 0 loads gusrFK02_Buka, whose trimmed BUKA_NM goes into the history;
                ' 15 means not registered and other values are failures.
                If rtn = 0 Then
                    '該当レコードがあればｔｙｐeデータをマップする。
                    wkNm = gusrFK02_Buka.BUKA_NM.Trim         '部課名
                ElseIf rtn = 15 Then
                    '該当レコードがなければ
                    PO_ErrMsg = "旧コード [ " + m_ChgList.Item(i).OldCd + "] は登録されていません"
                    Exit Try
                Else
                    PO_ErrMsg = "旧コード [ " + m_ChgList.Item(i).OldCd + "] のチェックに失敗しました"
                    Exit Try
                End If

                '新コードチェック（部課マスタ）
                rtn = FK02_Search_Buka(m_ChgList.Item(i).NewCd, False, "")

                ' The new code must be free: 0 is a conflict, a negative value is a failure, and
                ' another positive value continues.
                If rtn = 0 Then
                    '新コードが既に登録されている場合エラー
                    PO_ErrMsg = "新コード [ " + m_ChgList.Item(i).NewCd + "] は既に登録されているため指定できません"
                    Exit Try
                ElseIf rtn < 0 Then
                    'エラーの場合
                    PO_ErrMsg = "新コード [ " + m_ChgList.Item(i).NewCd + "] のチェックに失敗しました"
                    Exit Try
                Else
                    '該当レコードがなければ何もしない
                End If

                ' The master column M28_BUKA.BUKA_CD is first; M29_TANTO comes last so that TAN
                ' rows pointing at the old BUKA code are renamed too.
                wkItem = Nothing
                wkItem.SetValue("M28_BUKA", "部課マスタ", "BUKA_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D01_MIT_HD", "見積ヘッダ", "BUKA_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D06_JYU_HD", "受注ヘッダ", "BUKA_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D11_URI_HD", "売上ヘッダ", "BUKA_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D21_HTU_HD", "発注ヘッダ", "BUKA_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D31_SIR_HD", "仕入ヘッダ", "BUKA_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D41_NYUSYU_HD", "入出庫ヘッダ", "BUKA_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D53_KENSYU_HD", "検収ヘッダ", "BUKA_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D55_SEIBI_HD", "整備完了ヘッダ", "BUKA_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D57_SEIBIURI_HD", "整備売上ヘッダ", "BUKA_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D71_NYUKN_HD", "入金ヘッダ", "BUKA_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D81_SHA_HD", "支払ヘッダ", "BUKA_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("DR01_MIT_HD_LOG", "見積履歴ヘッダ", "BUKA_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR06_JYU_HD_LOG", "受注履歴ヘッダ", "BUKA_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR11_URI_HD_LOG", "売上履歴ヘッダ", "BUKA_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR21_HTU_HD_LOG", "発注履歴ヘッダ", "BUKA_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR31_SIR_HD_LOG", "仕入履歴ヘッダ", "BUKA_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR41_NYUSYU_HD_LOG", "入出庫履歴ヘッダ", "BUKA_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR53_KENSYU_HD_LOG", "検収履歴ヘッダ", "BUKA_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR55_SEIBI_HD_LOG", "整備完了履歴ヘッダ", "BUKA_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR57_SEIBIURI_HD_LOG", "整備売上履歴ヘッダ", "BUKA_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR71_NYUKN_HD_LOG", "入金履歴ヘッダ", "BUKA_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR81_SHA_HD_LOG", "支払履歴ヘッダ", "BUKA_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("M29_TANTO", "担当者マスタ", "BUKA_CD")
                w.Add(wkItem)

                ' D81_SHA_HD on this list is locked through LockRec's header-join branch; the
                ' other tables lock their own rows.
                For j As Integer = 0 To w.Count - 1
                    Dim Cng As New typCdChange
                    Cng = w(j)

                    rtn = LockRec(Cng.tblNm, Cng.tblJpnNm, Cng.ColNm, m_ChgList.Item(i).OldCd, PO_ErrMsg)
                    If rtn < 0 Then
                        Exit Try
                    End If
                    rtn = ChangeRec(Cng.tblNm, Cng.tblJpnNm, Cng.ColNm, m_ChgList.Item(i).NewCd, m_ChgList.Item(i).OldCd, PO_ErrMsg, "")
                    If rtn < 0 Then
                        Exit Try
                    End If
                Next

                '運用設定マスタに履歴
                Dim SyoriNm As String = "F70"
                Dim kEY_BIKO As String = ""
                Dim BIKOU_1 As String = "コード変更履歴" & "(" & Now.ToString("yyyy/MM/dd HH:mm:ss:fff", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ")"
                Dim BIKOU_2 As String = "部課コードを[" + m_ChgList.Item(i).OldCd + "]から[" + m_ChgList.Item(i).NewCd + "]に変更"

                rtn = FK01_WriteUnyoInfo(SyoriNm, kEY_BIKO, BIKOU_1, BIKOU_2, PO_ErrMsg, False, False,
                                             m_chgTime & " " & m_inpmanNm, wkNm, "", "")
                If rtn < 0 Then
                    PO_ErrMsg = "運用設定マスタへの履歴の書き込みに失敗" + PO_ErrMsg
                    Exit Try
                End If

                'プログレスの更新
                '   次のカーソルに移動
                m_frmSyori.CountUp(0)
                'アプリケーションがメッセージを取り出して処理する（Cancel処理のため必須）
                Application.DoEvents()
                'ユーザからキャンセルされれば終了
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next

            RtnVal = 0

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RtnVal

    End Function

    ''' <summary>
    ''' Changes TAN codes. This is the only Change* function that also calls ChangeInpman, which
    ''' rewrites INPMAN in every user table that has that column. The targets include C15_UNYO,
    ''' C16_OPERATION_LOG, the UNSO_TAN_CD columns of the JYU headers, and the EIG_TNT_CD columns of
    ''' the TOKSK and SIRSK masters and closing tables. ChangeErrCheck's TanCd rules, which refuse
    ''' code 9999 and the logged-in user's own code, are expected to have run first.
    ''' </summary>
    Public Function ChangeTanCd(ByRef PO_ErrMsg As String) As Integer
        Dim RtnVal As Integer = -255
        '仮
        Dim rtn As Integer
        ' The trimmed TAN_NM of the old row, used as the history name.
        Dim wkNm As String                          '担当者名
        Dim wkItem As typCdChange                   'チェック用
        Dim w As List(Of typCdChange) = New List(Of typCdChange)

        Try
            PO_ErrMsg = ""

            For i As Integer = 0 To m_ChgList.Count - 1
                '旧コードチェック（担当者マスタ）
                rtn = FK02_Search_Tanto(m_ChgList.Item(i).OldCd, False, FK02.FK02Siyokbn.SiyoAll, "", "")

                ' A result of 0 fills gusrFK02_Tanto; 15 means not registered and anything else is
                ' a failed check.
                If rtn = 0 Then
                    '該当レコードがあればｔｙｐeデータをマップする。
                    wkNm = gusrFK02_Tanto.TAN_NM.Trim
                ElseIf rtn = 15 Then
                    '該当レコードがなければ
                    PO_ErrMsg = "旧コード [ " + m_ChgList.Item(i).OldCd + "] は登録されていません"
                    Exit Try
                Else
                    PO_ErrMsg = "旧コード [ " + m_ChgList.Item(i).OldCd + "] のチェックに失敗しました"
                    Exit Try
                End If

                '新コードチェック（担当者マスタ）
                rtn = FK02_Search_Tanto(m_ChgList.Item(i).NewCd, False, FK02.FK02Siyokbn.SiyoAll, "", "")

                ' The new TAN code must be absent: 0 stops the run, a negative value is a failure,
                ' and another positive value continues.
                If rtn = 0 Then
                    '該当レコードがあれば、ﾃﾞｰﾀはﾏｯﾌﾟしない。
                    '新コードが既に登録されている場合エラー
                    PO_ErrMsg = "新コード [ " + m_ChgList.Item(i).NewCd + "] は既に登録されているため指定できません"
                    Exit Try
                ElseIf rtn < 0 Then
                    'エラーの場合
                    PO_ErrMsg = "新コード [ " + m_ChgList.Item(i).NewCd + "] のチェックに失敗しました"
                    Exit Try
                Else
                    '該当レコードがなければ何もしない
                End If

                ' The master column M29_TANTO.TAN_CD is first. C15_UNYO and C16_OPERATION_LOG
                ' follow, so existing history and operation rows keyed by the old TAN code move to
                ' the new one.
                wkItem = Nothing
                wkItem.SetValue("M29_TANTO", "担当者マスタ", "TAN_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("C15_UNYO", "運用設定マスタ", "TAN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("C16_OPERATION_LOG", "操作ログ", "TAN_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("D01_MIT_HD", "見積ヘッダ", "TAN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D06_JYU_HD", "受注ヘッダ", "TAN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                ' D06_JYU_HD holds a TAN code in both TAN_CD and UNSO_TAN_CD, so each column gets
                ' its own entry.
                wkItem.SetValue("D06_JYU_HD", "受注ヘッダ", "UNSO_TAN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D11_URI_HD", "売上ヘッダ", "TAN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D21_HTU_HD", "発注ヘッダ", "TAN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D31_SIR_HD", "仕入ヘッダ", "TAN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D41_NYUSYU_HD", "入出庫ヘッダ", "TAN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D53_KENSYU_HD", "検収ヘッダ", "TAN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D55_SEIBI_HD", "整備完了ヘッダ", "TAN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D57_SEIBIURI_HD", "整備売上ヘッダ", "TAN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D71_NYUKN_HD", "入金ヘッダ", "TAN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D81_SHA_HD", "支払ヘッダ", "TAN_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("DR01_MIT_HD_LOG", "見積履歴ヘッダ", "TAN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR06_JYU_HD_LOG", "受注履歴ヘッダ", "TAN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR06_JYU_HD_LOG", "受注履歴ヘッダ", "UNSO_TAN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR11_URI_HD_LOG", "売上履歴ヘッダ", "TAN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR21_HTU_HD_LOG", "発注履歴ヘッダ", "TAN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR31_SIR_HD_LOG", "仕入履歴ヘッダ", "TAN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR41_NYUSYU_HD_LOG", "入出庫履歴", "TAN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR53_KENSYU_HD_LOG", "検収履歴ヘッダ", "TAN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR55_SEIBI_HD_LOG", "整備完了履歴ヘッダ", "TAN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR57_SEIBIURI_HD_LOG", "整備売上履歴ヘッダ", "TAN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR71_NYUKN_HD_LOG", "入金履歴ヘッダ", "TAN_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR81_SHA_HD_LOG", "支払履歴ヘッダ", "TAN_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("M30_KENGEN", "担当者権限マスタ", "TAN_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("M93_TANTO_YOSAN", "担当者予算マスタ", "TAN_CD")
                w.Add(wkItem)

                wkItem = Nothing
                ' LS10_SIHA and LU10_SEIQ store the code as EIG_TNT_CD. LockRec locks them by
                ' selecting KAISYA_CD, and does the same for C16_OPERATION_LOG.
                wkItem.SetValue("LS10_SIHA", "支払締切データ", "EIG_TNT_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("LU10_SEIQ", "請求締切データ", "EIG_TNT_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("M32_TOKSK", "得意先マスタ", "EIG_TNT_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("M42_SIRSK", "仕入先マスタ", "EIG_TNT_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("MR32_TOKSK_LOG", "得意先履歴", "EIG_TNT_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("MR42_SIRSK_LOG", "仕入先履歴", "EIG_TNT_CD")
                w.Add(wkItem)

                '実行
                For j As Integer = 0 To w.Count - 1
                    ' Each entry is locked and updated in list order before INPMAN is touched; a
                    ' failure here leaves INPMAN unchanged for this pair.
                    Dim Cng As New typCdChange
                    Cng = w(j)

                    rtn = LockRec(Cng.tblNm, Cng.tblJpnNm, Cng.ColNm, m_ChgList.Item(i).OldCd, PO_ErrMsg)
                    If rtn < 0 Then
                        Exit Try
                    End If
                    rtn = ChangeRec(Cng.tblNm, Cng.tblJpnNm, Cng.ColNm, m_ChgList.Item(i).NewCd, m_ChgList.Item(i).OldCd, PO_ErrMsg, "")
                    If rtn < 0 Then
                        Exit Try
                    End If
                Next

                'INPMAN列の担当者コードを変更
                rtn = ChangeInpman(m_ChgList.Item(i).OldCd, m_ChgList.Item(i).NewCd, PO_ErrMsg)
                If rtn < 0 Then
                    Exit Try
                End If

                '運用設定マスタに履歴
                Dim SyoriNm As String = "F70"
                Dim kEY_BIKO As String = ""
                Dim BIKOU_1 As String = "コード変更履歴" & "(" & Now.ToString("yyyy/MM/dd HH:mm:ss:fff", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ")"
                Dim BIKOU_2 As String = "担当者コードを[" + m_ChgList.Item(i).OldCd + "]から[" + m_ChgList.Item(i).NewCd + "]に変更"

                ' Runs after the INPMAN rewrite. If C15_UNYO has an INPMAN column, the new history
                ' row is written after that rewrite has finished.
                rtn = FK01_WriteUnyoInfo(SyoriNm, kEY_BIKO, BIKOU_1, BIKOU_2, PO_ErrMsg, False, False,
                                         m_chgTime & " " & m_inpmanNm, wkNm, "", "")
                If rtn < 0 Then
                    PO_ErrMsg = "運用設定マスタへの履歴の書き込みに失敗" + PO_ErrMsg
                    Exit Try
                End If

                'プログレスの更新
                '   次のカーソルに移動
                m_frmSyori.CountUp(0)
                'アプリケーションがメッセージを取り出して処理する（Cancel処理のため必須）
                Application.DoEvents()
                'ユーザからキャンセルされれば終了
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next

            RtnVal = 0

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RtnVal

    End Function

    ''' <summary>
    ''' Changes KOZA codes. It validates through FK02_Search_Koza and has no case-variant check. The
    ''' code is rewritten in KOZA_CD of the master, the NYUKN and SHA bodies and their logs,
    ''' M02_KAISYA, the four KOZA_CD_n columns of M20_JIGYOUSYO, M25_FURI_TESURYO, and the TOKSK and
    ''' SIRSK masters and logs. The cycle matches ChangeTokskCd.
    ''' </summary>
    Public Function ChangeKozaCd(ByRef PO_ErrMsg As String) As Integer
        Dim RtnVal As Integer = -255
        '仮
        Dim rtn As Integer
        Dim wkNm As String                          '口座名
        Dim wkItem As typCdChange                   'チェック用
        Dim w As List(Of typCdChange) = New List(Of typCdChange)

        Try
            PO_ErrMsg = ""

            For i As Integer = 0 To m_ChgList.Count - 1
                '旧コードチェック（口座マスタ）
                rtn = FK02_Search_Koza(m_ChgList.Item(i).OldCd, False, FK02.FK02Siyokbn.SiyoAll)

                ' A result of 0 fills gusrFK02_Koza, and its trimmed KOZA_NM is used for the
                ' history; 15 means not registered and other values are failures.
                If rtn = 0 Then
                    '該当レコードがあればｔｙｐeデータをマップする。
                    wkNm = gusrFK02_Koza.KOZA_NM.Trim
                ElseIf rtn = 15 Then
                    '該当レコードがなければ
                    PO_ErrMsg = "旧コード [ " + m_ChgList.Item(i).OldCd + "] は登録されていません"
                    Exit Try
                Else
                    PO_ErrMsg = "旧コード [ " + m_ChgList.Item(i).OldCd + "] のチェックに失敗しました"
                    Exit Try
                End If

                '新コードチェック（口座マスタ）
                rtn = FK02_Search_Koza(m_ChgList.Item(i).NewCd, False, FK02.FK02Siyokbn.SiyoAll)

                ' The new KOZA code must be free: 0 is a conflict, a negative value is a failure,
                ' and another positive value continues.
                If rtn = 0 Then
                    '該当レコードがあれば、ﾃﾞｰﾀはﾏｯﾌﾟしない。
                    '新コードが既に登録されている場合エラー
                    PO_ErrMsg = "新コード [ " + m_ChgList.Item(i).NewCd + "] は既に登録されているため指定できません"
                    Exit Try
                ElseIf rtn < 0 Then
                    'エラーの場合
                    PO_ErrMsg = "新コード [ " + m_ChgList.Item(i).NewCd + "] のチェックに失敗しました"
                    Exit Try
                Else
                    '該当レコードがなければ何もしない
                End If
                ' M24_KOZA.KOZA_CD is the master column and is processed first.
                wkItem = Nothing
                wkItem.SetValue("M24_KOZA", "口座マスタ", "KOZA_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("D72_NYUKN_BD", "入金ボディ", "KOZA_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("D82_SHA_BD", "支払ボディ", "KOZA_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("DR72_NYUKN_BD_LOG", "入金履歴ボディ", "KOZA_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("DR82_SHA_BD_LOG", "支払履歴ボディ", "KOZA_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("M02_KAISYA", "会社マスタ", "KOZA_CD")
                w.Add(wkItem)

                wkItem = Nothing
                ' M20_JIGYOUSYO keeps four KOZA code columns, KOZA_CD_1 to KOZA_CD_4. Each is
                ' updated separately, so the old code is replaced in whichever of them holds it.
                wkItem.SetValue("M20_JIGYOUSYO", "事業所マスタ", "KOZA_CD_1")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("M20_JIGYOUSYO", "事業所マスタ", "KOZA_CD_2")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("M20_JIGYOUSYO", "事業所マスタ", "KOZA_CD_3")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("M20_JIGYOUSYO", "事業所マスタ", "KOZA_CD_4")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("M25_FURI_TESURYO", "振込手数料マスタ", "KOZA_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("M32_TOKSK", "得意先マスタ", "KOZA_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("M42_SIRSK", "仕入先マスタ", "KOZA_CD")
                w.Add(wkItem)

                wkItem = Nothing
                wkItem.SetValue("MR32_TOKSK_LOG", "得意先履歴", "KOZA_CD")
                w.Add(wkItem)
                wkItem = Nothing
                wkItem.SetValue("MR42_SIRSK_LOG", "仕入先履歴", "KOZA_CD")
                w.Add(wkItem)

                ' D72_NYUKN_BD is locked through D71_NYUKN_HD by LockRec, and M25_FURI_TESURYO
                ' through its KAISYA_CD select; the others lock their own rows.
                For j As Integer = 0 To w.Count - 1
                    Dim Cng As New typCdChange
                    Cng = w(j)

                    rtn = LockRec(Cng.tblNm, Cng.tblJpnNm, Cng.ColNm, m_ChgList.Item(i).OldCd, PO_ErrMsg)
                    If rtn < 0 Then
                        Exit Try
                    End If
                    rtn = ChangeRec(Cng.tblNm, Cng.tblJpnNm, Cng.ColNm, m_ChgList.Item(i).NewCd, m_ChgList.Item(i).OldCd, PO_ErrMsg, "")
                    If rtn < 0 Then
                        Exit Try
                    End If
                Next

                '運用設定マスタに履歴
                Dim SyoriNm As String = "F70"
                Dim kEY_BIKO As String = ""
                Dim BIKOU_1 As String = "コード変更履歴" & "(" & Now.ToString("yyyy/MM/dd HH:mm:ss:fff", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ")"
                Dim BIKOU_2 As String = "口座コードを[" + m_ChgList.Item(i).OldCd + "]から[" + m_ChgList.Item(i).NewCd + "]に変更"

                rtn = FK01_WriteUnyoInfo(SyoriNm, kEY_BIKO, BIKOU_1, BIKOU_2, PO_ErrMsg, False, False,
                                         m_chgTime & " " & m_inpmanNm, wkNm, "", "")
                If rtn < 0 Then
                    PO_ErrMsg = "運用設定マスタへの履歴の書き込みに失敗" + PO_ErrMsg
                    Exit Try
                End If

                'プログレスの更新
                '   次のカーソルに移動
                m_frmSyori.CountUp(0)
                'アプリケーションがメッセージを取り出して処理する（Cancel処理のため必須）
                Application.DoEvents()
                'ユーザからキャンセルされれば終了
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next

            RtnVal = 0

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RtnVal

    End Function

    ''' <summary>
    ''' Changes TOKSK_BNR codes in four fixed tables, chosen by a counted Select Case instead of a
    ''' typCdChange list. The per-pair validation, history write, progress update and cancel check
    ''' follow the same order as in ChangeTokskCd, with -255 on any failure.
    ''' </summary>
    Public Function ChangeTokskBnrCd(ByRef PO_ErrMsg As String) As Integer
        Dim RtnVal As Integer = -255
        Try
            Dim rtn As Integer
            Dim tblNm As String
            Dim JpnNm As String
            Dim ColNm As String
            ' Holds the trimmed BNR_NM of the old row for the history entry, despite its variable
            ' name.
            Dim wkJigyou_nm As String                         '分類名
            PO_ErrMsg = ""

            For i As Integer = 0 To m_ChgList.Count - 1
                '旧コードチェック（マスタ）
                rtn = FK02_Search_TokskBnr(m_ChgList.Item(i).OldCd, False)
                ' A result of 0 fills gusrFK02_TokskBnr; 15 means not registered and any other
                ' value is a failure.
                If rtn = 0 Then
                    '該当レコードがあればｔｙｐeデータをマップする。
                    wkJigyou_nm = gusrFK02_TokskBnr.BNR_NM.Trim         '分類名
                ElseIf rtn = 15 Then
                    '該当レコードがなければ
                    PO_ErrMsg = "旧コード [ " + m_ChgList.Item(i).OldCd + "] は登録されていません"
                    Exit Try
                Else
                    PO_ErrMsg = "旧コード [ " + m_ChgList.Item(i).OldCd + "] のチェックに失敗しました"
                    Exit Try
                End If
                '新コードチェック（マスタ）
                rtn = FK02_Search_TokskBnr(m_ChgList.Item(i).NewCd, False)
                ' The new code must not exist: 0 is a conflict, a negative value is a failure, and
                ' another positive value continues.
                If rtn = 0 Then
                    '新コードが既に登録されている場合エラー
                    PO_ErrMsg = "新コード [ " + m_ChgList.Item(i).NewCd + "] は既に登録されているため指定できません"
                    Exit Try
                ElseIf rtn < 0 Then
                    'エラーの場合
                    PO_ErrMsg = "新コード [ " + m_ChgList.Item(i).NewCd + "] のチェックに失敗しました"
                    Exit Try
                Else
                    '該当レコードがなければ何もしない
                End If
                ' Cleared per pair; each pass of the loop below assigns all three before they are
                ' used.
                tblNm = ""
                JpnNm = ""
                ColNm = ""
                ' Each value of cnt from 0 to 3 selects one target. Adding a table means raising
                ' the upper bound and adding a Case, otherwise the new Case is never reached.
                For cnt As Integer = 0 To 3    '対象テーブルごとに変更処理を行うループ
                    Select Case cnt
                        Case 0
                            tblNm = "M31_TOKSK_BNR"                     '得意先分類マスタ
                            JpnNm = "得意先分類マスタ"
                            ColNm = "TOKSK_BNR_CD"
                        Case 1
                            tblNm = "LU10_SEIQ"                         '請求締切データ
                            JpnNm = "請求締切データ"
                            ColNm = "TOKSK_BNR_CD"
                        Case 2
                            tblNm = "M32_TOKSK"                         '得意先マスタ
                            JpnNm = "得意先マスタ"
                            ColNm = "TOKSK_BNR_CD"
                        Case 3
                            tblNm = "MR32_TOKSK_LOG"                         '得意先履歴
                            JpnNm = "得意先履歴"
                            ColNm = "TOKSK_BNR_CD"
                    End Select

                    ' LU10_SEIQ at cnt 1 is locked by selecting KAISYA_CD; the other three select
                    ' CNTER.
                    rtn = LockRec(tblNm, JpnNm, ColNm, m_ChgList.Item(i).OldCd, PO_ErrMsg)
                    If rtn < 0 Then
                        Exit Try
                    End If
                    ' No extra condition is passed, so every row of the company holding the old
                    ' code in TOKSK_BNR_CD is rewritten.
                    rtn = ChangeRec(tblNm, JpnNm, ColNm, m_ChgList.Item(i).NewCd, m_ChgList.Item(i).OldCd, PO_ErrMsg, "")
                    If rtn < 0 Then
                        Exit Try
                    End If

                Next
                '運用設定マスタに履歴
                Dim SyoriNm As String = "F70"
                Dim kEY_BIKO As String = ""
                Dim BIKOU_1 As String = "コード変更履歴" & "(" & Now.ToString("yyyy/MM/dd HH:mm:ss:fff", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ")"
                Dim BIKOU_2 As String = "得意先分類コードを[" + m_ChgList.Item(i).OldCd + "]から[" + m_ChgList.Item(i).NewCd + "]に変更"
                ' wkJigyou_nm carries the classification name found by the old-code lookup.
                rtn = FK01_WriteUnyoInfo(SyoriNm, kEY_BIKO, BIKOU_1, BIKOU_2, PO_ErrMsg, False, False,
                                             m_chgTime & " " & m_inpmanNm, wkJigyou_nm, "", "")
                If rtn < 0 Then
                    PO_ErrMsg = "運用設定マスタへの履歴の書き込みに失敗" + PO_ErrMsg
                    Exit Try
                End If
                'プログレスの更新
                '   次のカーソルに移動
                m_frmSyori.CountUp(0)
                'アプリケーションがメッセージを取り出して処理する（Cancel処理のため必須）
                Application.DoEvents()
                'ユーザからキャンセルされれば終了
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next
            RtnVal = 0
        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
        Return RtnVal
    End Function

    ''' <summary>
    ''' Changes SIRSK_BNR codes in four fixed tables, chosen by a counted Select Case instead of a
    ''' typCdChange list. Validation, locking and updating, history, progress and cancel handling
    ''' follow the same order as in ChangeTokskBnrCd.
    ''' </summary>
    Public Function ChangeSirskBnrCd(ByRef PO_ErrMsg As String) As Integer
        Dim RtnVal As Integer = -255
        Try
            Dim rtn As Integer
            Dim tblNm As String
            Dim JpnNm As String
            Dim ColNm As String
            Dim wkJigyou_nm As String                         '分類名
            PO_ErrMsg = ""

            For i As Integer = 0 To m_ChgList.Count - 1
                '旧コードチェック（マスタ）
                rtn = FK02_Search_SirskBnr(m_ChgList.Item(i).OldCd, False)
                ' A result of 0 fills gusrFK02_SirskBnr, and its trimmed BNR_NM feeds the history;
                ' 15 means not registered and other values are failures.
                If rtn = 0 Then
                    '該当レコードがあればｔｙｐeデータをマップする。
                    wkJigyou_nm = gusrFK02_SirskBnr.BNR_NM.Trim         '分類名
                ElseIf rtn = 15 Then
                    '該当レコードがなければ
                    PO_ErrMsg = "旧コード [ " + m_ChgList.Item(i).OldCd + "] は登録されていません"
                    Exit Try
                Else
                    PO_ErrMsg = "旧コード [ " + m_ChgList.Item(i).OldCd + "] のチェックに失敗しました"
                    Exit Try
                End If
                '新コードチェック（マスタ）
                rtn = FK02_Search_SirskBnr(m_ChgList.Item(i).NewCd, False)
                ' The new code must be absent: 0 stops the run, a negative value is a failure, and
                ' another positive value continues.
                If rtn = 0 Then
                    '新コードが既に登録されている場合エラー
                    PO_ErrMsg = "新コード [ " + m_ChgList.Item(i).NewCd + "] は既に登録されているため指定できません"
                    Exit Try
                ElseIf rtn < 0 Then
                    'エラーの場合
                    PO_ErrMsg = "新コード [ " + m_ChgList.Item(i).NewCd + "] のチェックに失敗しました"
                    Exit Try
                Else
                    '該当レコードがなければ何もしない
                End If
                tblNm = ""
                JpnNm = ""
                ColNm = ""
                ' The counter value selects each fixed target; a new table needs both a larger
                ' upper bound and a matching Case.
                For cnt As Integer = 0 To 3    '対象テーブルごとに変更処理を行うループ
                    Select Case cnt
                        Case 0
                            tblNm = "M41_SIRSK_BNR"                     '仕入先分類マスタ
                            JpnNm = "仕入先分類マスタ"
                            ColNm = "SIRSK_BNR_CD"
                        Case 1
                            tblNm = "LS10_SIHA"                         '支払締切データ
                            JpnNm = "支払締切データ"
                            ColNm = "SIRSK_BNR_CD"
                        Case 2
                            tblNm = "M42_SIRSK"                         '仕入先マスタ
                            JpnNm = "仕入先マスタ"
                            ColNm = "SIRSK_BNR_CD"
                        Case 3
                            tblNm = "MR42_SIRSK_LOG"                         '仕入先履歴
                            JpnNm = "仕入先履歴"
                            ColNm = "SIRSK_BNR_CD"
                    End Select

                    ' LS10_SIHA at cnt 1 is locked by selecting KAISYA_CD; the others select
                    ' CNTER.
                    rtn = LockRec(tblNm, JpnNm, ColNm, m_ChgList.Item(i).OldCd, PO_ErrMsg)
                    If rtn < 0 Then
                        Exit Try
                    End If
                    rtn = ChangeRec(tblNm, JpnNm, ColNm, m_ChgList.Item(i).NewCd, m_ChgList.Item(i).OldCd, PO_ErrMsg, "")
                    If rtn < 0 Then
                        Exit Try
                    End If

                Next
                '運用設定マスタに履歴
                Dim SyoriNm As String = "F70"
                Dim kEY_BIKO As String = ""
                Dim BIKOU_1 As String = "コード変更履歴" & "(" & Now.ToString("yyyy/MM/dd HH:mm:ss:fff", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ")"
                Dim BIKOU_2 As String = "仕入先分類コードを[" + m_ChgList.Item(i).OldCd + "]から[" + m_ChgList.Item(i).NewCd + "]に変更"
                rtn = FK01_WriteUnyoInfo(SyoriNm, kEY_BIKO, BIKOU_1, BIKOU_2, PO_ErrMsg, False, False,
                                             m_chgTime & " " & m_inpmanNm, wkJigyou_nm, "", "")
                If rtn < 0 Then
                    PO_ErrMsg = "運用設定マスタへの履歴の書き込みに失敗" + PO_ErrMsg
                    Exit Try
                End If
                'プログレスの更新
                '   次のカーソルに移動
                m_frmSyori.CountUp(0)
                'アプリケーションがメッセージを取り出して処理する（Cancel処理のため必須）
                Application.DoEvents()
                'ユーザからキャンセルされれば終了
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next
            RtnVal = 0
        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
        Return RtnVal
    End Function

    ''' <summary>
    ''' Changes HIN_BNR codes at level PI_Kbn, where '1' and '2' select levels 1 and 2 and any other
    ''' value is treated as level 3. The pairs come from m_ChgList_HinBnr, whose HinBnr1 and HinBnr2
    ''' hold the parent codes the level needs. Each pair's updates cover the M51_HIN_BNR row itself,
    ''' the HIN_BNR_CD&lt;level&gt; column of M52_HIN and MR52_HIN_LOG, and, for levels 1 and 2, the
    ''' child rows in M51_HIN_BNR that refer to this code as their parent.
    ''' </summary>
    Public Function ChangeHinBnrCd(ByVal PI_Kbn As String, ByRef PO_ErrMsg As String) As Integer
        Dim RtnVal As Integer = -255
        Try
            Dim rtn As Integer
            Dim tblNm As String
            Dim JpnNm As String
            Dim ColNm As String
            ' Extra WHERE text passed to LockRec and ChangeRec. Every piece ends in AND because
            ' those functions append their KAISYA_CD test after it.
            Dim WkWhere As String
            Dim wkNm As String                         '商品分類名
            PO_ErrMsg = ""

            ' Iterates m_ChgList_HinBnr, not m_ChgList, so one of the ReadFile_HinBnr functions
            ' must have filled it first.
            For i As Integer = 0 To m_ChgList_HinBnr.Count - 1
                '旧コードチェック（マスタ）
                If PI_Kbn = "1" Then
                    ' Level 1 is looked up by code alone, level 2 under HinBnr1, and level 3 under
                    ' HinBnr1 and HinBnr2. Each parent value is taken from the file line of that
                    ' pair.
                    rtn = FK02_Search_HinBnr1(m_ChgList_HinBnr.Item(i).OldCd, False)
                ElseIf PI_Kbn = "2" Then
                    rtn = FK02_Search_HinBnr2(m_ChgList_HinBnr.Item(i).HinBnr1, m_ChgList_HinBnr.Item(i).OldCd, False)
                Else
                    rtn = FK02_Search_HinBnr3(m_ChgList_HinBnr.Item(i).HinBnr1, m_ChgList_HinBnr.Item(i).HinBnr2, m_ChgList_HinBnr.Item(i).OldCd, False)
                End If
                ' Every level reads the name from gusrFK02_HinBnr. A result of 0 means found, 15
                ' means not registered, and any other value is a failure.
                If rtn = 0 Then
                    '該当レコードがあればｔｙｐeデータをマップする。
                    wkNm = gusrFK02_HinBnr.BNR_NM.Trim         '商品分類名
                ElseIf rtn = 15 Then
                    '該当レコードがなければ
                    PO_ErrMsg = "旧コード [ " + m_ChgList_HinBnr.Item(i).OldCd + "] は登録されていません"
                    Exit Try
                Else
                    PO_ErrMsg = "旧コード [ " + m_ChgList_HinBnr.Item(i).OldCd + "] のチェックに失敗しました"
                    Exit Try
                End If
                '新コードチェック（マスタ）
                If PI_Kbn = "1" Then
                    ' The new code is checked under the same parents as the old one, so it only
                    ' has to be free within that parent.
                    rtn = FK02_Search_HinBnr1(m_ChgList_HinBnr.Item(i).NewCd, False)
                ElseIf PI_Kbn = "2" Then
                    rtn = FK02_Search_HinBnr2(m_ChgList_HinBnr.Item(i).HinBnr1, m_ChgList_HinBnr.Item(i).NewCd, False)
                Else
                    rtn = FK02_Search_HinBnr3(m_ChgList_HinBnr.Item(i).HinBnr1, m_ChgList_HinBnr.Item(i).HinBnr2, m_ChgList_HinBnr.Item(i).NewCd, False)
                End If
                ' A result of 0 is a conflict, a negative value is a failure, and any other
                ' positive value lets the pair continue.
                If rtn = 0 Then
                    '新コードが既に登録されている場合エラー
                    PO_ErrMsg = "新コード [ " + m_ChgList_HinBnr.Item(i).NewCd + "] は既に登録されているため指定できません"
                    Exit Try
                ElseIf rtn < 0 Then
                    'エラーの場合
                    PO_ErrMsg = "新コード [ " + m_ChgList_HinBnr.Item(i).NewCd + "] のチェックに失敗しました"
                    Exit Try
                Else
                    '該当レコードがなければ何もしない
                End If
                ' Levels 1 and 2 run passes 0 to 2, adding the child-row pass, while level 3 runs
                ' only passes 0 and 1 because no level sits below it.
                Dim FromCnt As Integer = 0
                If PI_Kbn = "1" Or PI_Kbn = "2" Then
                    FromCnt = 2
                Else
                    FromCnt = 1
                End If
                For cnt As Integer = 0 To FromCnt '対象テーブルごとに変更処理を行うループ
                    ' Reset on every pass so that conditions from the previous target never carry
                    ' over.
                    WkWhere = ""
                    Select Case cnt
                        Case 0
                            tblNm = "M51_HIN_BNR"                     '商品分類マスタ
                            JpnNm = "商品分類マスタ"
                            ColNm = "HIN_BNR_CD"
                            ' Pass 0 renames the M51_HIN_BNR row itself, matched on level and both
                            ' parent columns. For level 1 the parents read by ReadFile_HinBnr are
                            ' empty, so the row is matched with HIN_BNR_CD1 = '' and HIN_BNR_CD2 =
                            ' ''.
                            WkWhere = " HIN_BNR_KBN = '" & PI_Kbn & "' AND " & vbCrLf
                            WkWhere = WkWhere & " HIN_BNR_CD1 = '" & Replace(m_ChgList_HinBnr.Item(i).HinBnr1, "'", "''") & "' AND " & vbCrLf
                            WkWhere = WkWhere & " HIN_BNR_CD2 = '" & Replace(m_ChgList_HinBnr.Item(i).HinBnr2, "'", "''") & "' AND " & vbCrLf
                        Case 1
                            tblNm = "M52_HIN"                         '商品マスタ
                            JpnNm = "商品マスタ"
                            ' The column name carries the level, so level 2 updates
                            ' M52_HIN.HIN_BNR_CD2. The parent filters added below limit the change
                            ' to items under the same parents.
                            ColNm = "HIN_BNR_CD" & PI_Kbn
                            If PI_Kbn = "1" Then

                            ElseIf PI_Kbn = "2" Then
                                WkWhere = WkWhere & " HIN_BNR_CD1 = '" & Replace(m_ChgList_HinBnr.Item(i).HinBnr1, "'", "''") & "' AND " & vbCrLf
                            Else
                                WkWhere = WkWhere & " HIN_BNR_CD1 = '" & Replace(m_ChgList_HinBnr.Item(i).HinBnr1, "'", "''") & "' AND " & vbCrLf
                                WkWhere = WkWhere & " HIN_BNR_CD2 = '" & Replace(m_ChgList_HinBnr.Item(i).HinBnr2, "'", "''") & "' AND " & vbCrLf
                            End If
                        Case 2
                            tblNm = "M51_HIN_BNR"                         '商品分類マスタ
                            JpnNm = "商品分類マスタ"
                            ' Pass 2 renames child rows: for level 1 every M51_HIN_BNR row whose
                            ' HIN_BNR_CD1 holds the old code, and for level 2 rows whose
                            ' HIN_BNR_CD2 holds it under the same HIN_BNR_CD1. For example, level
                            ' 2 with parent 'A', old '01' and new '09' turns level-3 rows (A, 01)
                            ' into (A, 09).
                            If PI_Kbn = "1" Then
                                ColNm = "HIN_BNR_CD1"
                            Else
                                ColNm = "HIN_BNR_CD2"
                                WkWhere = WkWhere & " HIN_BNR_CD1 = '" & Replace(m_ChgList_HinBnr.Item(i).HinBnr1, "'", "''") & "' AND " & vbCrLf

                            End If
                        Case Else
                            ' This branch is not reached while the loop's upper bound is 2 or
                            ' less; it keeps an unexpected pass from reusing the previous pass's
                            ' names.
                            Continue For
                    End Select

                    ' WkWhere from the pass above is passed to both the lock and the update, so
                    ' the same rows are locked and then rewritten.
                    rtn = LockRec(tblNm, JpnNm, ColNm, m_ChgList_HinBnr.Item(i).OldCd, PO_ErrMsg, WkWhere)
                    If rtn < 0 Then
                        Exit Try
                    End If
                    rtn = ChangeRec(tblNm, JpnNm, ColNm, m_ChgList_HinBnr.Item(i).NewCd, m_ChgList_HinBnr.Item(i).OldCd, PO_ErrMsg, WkWhere)
                    If rtn < 0 Then
                        Exit Try
                    End If
                    ' After the M52_HIN pass, MR52_HIN_LOG gets the same column and conditions, so
                    ' the log follows the item master within that pass.
                    If tblNm = "M52_HIN" Then
                        tblNm = "MR52_HIN_LOG"                         '商品履歴
                        JpnNm = "商品履歴"
                        rtn = LockRec(tblNm, JpnNm, ColNm, m_ChgList_HinBnr.Item(i).OldCd, PO_ErrMsg, WkWhere)
                        If rtn < 0 Then
                            Exit Try
                        End If
                        rtn = ChangeRec(tblNm, JpnNm, ColNm, m_ChgList_HinBnr.Item(i).NewCd, m_ChgList_HinBnr.Item(i).OldCd, PO_ErrMsg, WkWhere)
                        If rtn < 0 Then
                            Exit Try
                        End If
                    End If

                Next
                '運用設定マスタに履歴
                Dim SyoriNm As String = "F70"
                Dim kEY_BIKO As String = ""
                Dim BIKOU_1 As String = "コード変更履歴" & "(" & Now.ToString("yyyy/MM/dd HH:mm:ss:fff", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ")"
                ' The level number is embedded in the history text, which matters because the same
                ' code can change at different levels.
                Dim BIKOU_2 As String = "商品分類コード" & PI_Kbn & "を[" + m_ChgList_HinBnr.Item(i).OldCd + "]から[" + m_ChgList_HinBnr.Item(i).NewCd + "]に変更"
                rtn = FK01_WriteUnyoInfo(SyoriNm, kEY_BIKO, BIKOU_1, BIKOU_2, PO_ErrMsg, False, False,
                                             m_chgTime & " " & m_inpmanNm, wkNm, "", "")
                If rtn < 0 Then
                    PO_ErrMsg = "運用設定マスタへの履歴の書き込みに失敗" + PO_ErrMsg
                    Exit Try
                End If
                'プログレスの更新
                '   次のカーソルに移動
                m_frmSyori.CountUp(0)
                'アプリケーションがメッセージを取り出して処理する（Cancel処理のため必須）
                Application.DoEvents()
                'ユーザからキャンセルされれば終了
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next
            RtnVal = 0
        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
        Return RtnVal
    End Function

    ''' <summary>
    ''' Changes SEIBI_BNR codes in M72_SEIBI_BNR, M52_HIN, M71_SEIBI_TANKA and MR52_HIN_LOG, chosen
    ''' by a counted Select Case. Validation, locking and updating, history, progress and cancel
    ''' handling follow ChangeTokskBnrCd.
    ''' </summary>
    Public Function ChangeSeibiBnrCd(ByRef PO_ErrMsg As String) As Integer
        Dim RtnVal As Integer = -255
        Try
            Dim rtn As Integer
            Dim tblNm As String
            Dim JpnNm As String
            Dim ColNm As String
            Dim wkJigyou_nm As String                         '分類名
            PO_ErrMsg = ""

            For i As Integer = 0 To m_ChgList.Count - 1
                '旧コードチェック（マスタ）
                rtn = FK02_Search_SeibiBnr(m_ChgList.Item(i).OldCd, False)
                ' A result of 0 fills gusrFK02_SeibiBnr, and its trimmed BNR_NM is kept for the
                ' history; 15 means not registered and other values are failures.
                If rtn = 0 Then
                    '該当レコードがあればｔｙｐeデータをマップする。
                    wkJigyou_nm = gusrFK02_SeibiBnr.BNR_NM.Trim         '分類名
                ElseIf rtn = 15 Then
                    '該当レコードがなければ
                    PO_ErrMsg = "旧コード [ " + m_ChgList.Item(i).OldCd + "] は登録されていません"
                    Exit Try
                Else
                    PO_ErrMsg = "旧コード [ " + m_ChgList.Item(i).OldCd + "] のチェックに失敗しました"
                    Exit Try
                End If
                '新コードチェック（マスタ）
                rtn = FK02_Search_SeibiBnr(m_ChgList.Item(i).NewCd, False)
                ' The new code must be free: 0 is a conflict, a negative value is a failure, and
                ' another positive value continues.
                If rtn = 0 Then
                    '新コードが既に登録されている場合エラー
                    PO_ErrMsg = "新コード [ " + m_ChgList.Item(i).NewCd + "] は既に登録されているため指定できません"
                    Exit Try
                ElseIf rtn < 0 Then
                    'エラーの場合
                    PO_ErrMsg = "新コード [ " + m_ChgList.Item(i).NewCd + "] のチェックに失敗しました"
                    Exit Try
                Else
                    '該当レコードがなければ何もしない
                End If
                tblNm = ""
                JpnNm = ""
                ColNm = ""
                ' Pass 0 renames the classification master and passes 1 to 3 rename the
                ' SEIBI_BNR_CD references; any new target needs both a Case and a larger upper
                ' bound.
                For cnt As Integer = 0 To 3    '対象テーブルごとに変更処理を行うループ
                    Select Case cnt
                        Case 0
                            tblNm = "M72_SEIBI_BNR"                     '整備分類マスタ
                            JpnNm = "整備分類マスタ"
                            ColNm = "SEIBI_BNR_CD"
                        Case 1
                            tblNm = "M52_HIN"                         '商品マスタ
                            JpnNm = "商品マスタ"
                            ColNm = "SEIBI_BNR_CD"
                        Case 2
                            tblNm = "M71_SEIBI_TANKA"                         '整備単価マスタ
                            JpnNm = "整備単価マスタ"
                            ColNm = "SEIBI_BNR_CD"
                        Case 3
                            tblNm = "MR52_HIN_LOG"                         '商品履歴
                            JpnNm = "商品履歴"
                            ColNm = "SEIBI_BNR_CD"
                    End Select

                    ' All four targets fall into LockRec's default branch, which selects CNTER
                    ' from the table itself.
                    rtn = LockRec(tblNm, JpnNm, ColNm, m_ChgList.Item(i).OldCd, PO_ErrMsg)
                    If rtn < 0 Then
                        Exit Try
                    End If
                    rtn = ChangeRec(tblNm, JpnNm, ColNm, m_ChgList.Item(i).NewCd, m_ChgList.Item(i).OldCd, PO_ErrMsg, "")
                    If rtn < 0 Then
                        Exit Try
                    End If

                Next
                '運用設定マスタに履歴
                Dim SyoriNm As String = "F70"
                Dim kEY_BIKO As String = ""
                Dim BIKOU_1 As String = "コード変更履歴" & "(" & Now.ToString("yyyy/MM/dd HH:mm:ss:fff", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ")"
                Dim BIKOU_2 As String = "整備分類コードを[" + m_ChgList.Item(i).OldCd + "]から[" + m_ChgList.Item(i).NewCd + "]に変更"
                rtn = FK01_WriteUnyoInfo(SyoriNm, kEY_BIKO, BIKOU_1, BIKOU_2, PO_ErrMsg, False, False,
                                             m_chgTime & " " & m_inpmanNm, wkJigyou_nm, "", "")
                If rtn < 0 Then
                    PO_ErrMsg = "運用設定マスタへの履歴の書き込みに失敗" + PO_ErrMsg
                    Exit Try
                End If
                'プログレスの更新
                '   次のカーソルに移動
                m_frmSyori.CountUp(0)
                'アプリケーションがメッセージを取り出して処理する（Cancel処理のため必須）
                Application.DoEvents()
                'ユーザからキャンセルされれば終了
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next
            RtnVal = 0
        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
        Return RtnVal
    End Function


    ''' <summary>
    ''' INPMAN列を持つテーブルの担当者コードを変更する。
    ''' </summary>
    ''' <param name="PI_OldCd"></param>
    ''' <param name="PI_NewCd"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Public Function ChangeInpman(ByVal PI_OldCd As String, PI_NewCd As String, ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 only after every qualifying table has been locked and updated. A lock or
        ' update failure, a failed table-list query or an exception leaves -255.
        Dim RtnVal As Integer = -255
        Dim sql As String

        Dim ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            '処理対象となるテーブル（INPMANがあるテーブルを列挙）を取得
            sql = ""
            ' Lists user tables (xtype 'U') that have a column named INPMAN, joined on the object
            ' id, excluding names that start with W, in name order so tables are processed in a
            ' stable sequence.
            sql = "SELECT "
            sql = sql & " SYSOBJ.name AS TABLE_NAME "
            sql = sql & "FROM "
            sql = sql & " syscolumns AS SYSCOL, "
            sql = sql & " sysobjects AS SYSOBJ "
            sql = sql & "WHERE "
            sql = sql & " SYSOBJ.xtype = 'U' AND "
            sql = sql & " SYSCOL.id = SYSOBJ.id AND "
            sql = sql & " SYSCOL.name = 'INPMAN' AND "
            sql = sql & " SYSOBJ.name NOT LIKE 'W%' "
            sql = sql & "ORDER BY SYSOBJ.name"

            ds = New DataSet
            ' Ok and Inv both count as a usable result; any other result sets only the message and
            ' leaves -255.
            Select Case gcnnMain.ExecuteAdapter(sql, ds, "")
                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    Dim dt As DataTable = ds.Tables(0)
                    For i As Integer = 0 To dt.Rows.Count - 1
                        ' These three tables are skipped so that their INPMAN values keep the old
                        ' code.
                        If dt.Rows(i).Item("TABLE_NAME").ToString = "C21_NENGO" Or _
                            dt.Rows(i).Item("TABLE_NAME").ToString = "M01_KAZEI_HD" Or _
                            dt.Rows(i).Item("TABLE_NAME").ToString = "M01_KAZEI_BD" Then
                            'C21_NENGO、M01_KAZEI_HD、M01_KAZEI_BDはCopy_Inpman済のため保留
                            'INPMAN値変更しないようにするため除外
                        Else

                            Dim rtn As Integer
                            ' An empty display name makes LockRec and ChangeRec use the table name
                            ' itself in any error message.
                            rtn = LockRec(dt.Rows(i).Item("TABLE_NAME").ToString, "", "INPMAN", PI_OldCd, PO_ErrMsg)
                            If rtn < 0 Then
                                Exit Try
                            End If
                            ' Every company row whose INPMAN equals the old TAN code receives the
                            ' new one; no extra condition is passed.
                            rtn = ChangeRec(dt.Rows(i).Item("TABLE_NAME").ToString, "", "INPMAN", PI_NewCd, PI_OldCd, PO_ErrMsg, "")
                            If rtn < 0 Then
                                Exit Try
                            End If
                        End If
                    Next

                    ' Disposed and set to Nothing here so the Finally block does not dispose it
                    ' again.
                    ds.Dispose()
                    ds = Nothing

                    RtnVal = 0

                Case Else
                    PO_ErrMsg = "入力担当者列があるテーブル名の取得に失敗しました"

            End Select

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Try
                If ds Is Nothing = False Then
                    ds.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try

        Return RtnVal

    End Function

    ''' <summary>
    ''' レコードロックをかけます。
    ''' </summary>
    ''' <param name="PI_Table">テーブル名（Master2は除く）</param>
    ''' <param name="PI_Col">列名</param>
    ''' <param name="PI_OldCd">旧コード</param>
    ''' <param name="PO_ErrMsg">エラーメッセ－ジ</param>
    ''' <returns></returns>
    Public Function LockRec(ByVal PI_Table As String, ByVal PI_TableJpn As String, ByVal PI_Col As String, ByVal PI_OldCd As String, ByRef PO_ErrMsg As String _
                            , Optional ByVal PI_OtherCond As String = "") As Integer
        ' Returns 0 after the SELECT has run, -255 with a busy message on a lock conflict, and
        ' -255 with a generic message on any other failure or exception.
        Dim RtnVal As Integer = -255
        Dim sql As String
        Dim ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""
            ' A blank display name falls back to the table name, which ChangeInpman depends on
            ' because it passes none.
            If PI_TableJpn = "" Then
                PI_TableJpn = PI_Table
            End If
            ' Quotes are doubled before the code is placed inside a SQL literal; for example, A'1
            ' becomes A''1, so the literal still matches the stored value A'1.
            PI_OldCd = Replace(PI_OldCd, "'", "''")


            sql = ""
            '対象テーブルによって結合条件が異なるため処理切り分け
            Select Case PI_Table
                ' For this body table the UPDLOCK is taken on the D01_MIT_HD header rows that own
                ' matching body rows, joined on MDATA_NO within the company. PI_OtherCond is not
                ' used in the join branches.
                Case "D02_MIT_BD"
                    sql = "SELECT H.CNTER FROM D01_MIT_HD AS H WITH (UPDLOCK) "
                    sql = sql & "INNER JOIN " & PI_Table & " AS B ON "
                    sql = sql & " B." & PI_Col & "  = '" & PI_OldCd & "' AND "
                    sql = sql & " B.MDATA_NO = H.MDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' "
                    sql = sql & "WHERE H.KAISYA_CD = '" & gstrKaiCd & "' "
                ' The same header-join pattern, with D06_JYU_HD as the header and JDATA_NO as the
                ' key.
                Case "D07_JYU_BD"
                    sql = "SELECT H.CNTER FROM D06_JYU_HD AS H WITH (UPDLOCK) "
                    sql = sql & "INNER JOIN " & PI_Table & " AS B ON "
                    sql = sql & " B." & PI_Col & "  = '" & PI_OldCd & "' AND "
                    sql = sql & " B.JDATA_NO = H.JDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' "
                    sql = sql & "WHERE H.KAISYA_CD = '" & gstrKaiCd & "' "
                Case "D22 HTU_BD"
                    sql = "SELECT H.CNTER FROM D21_HTU_HD AS H WITH (UPDLOCK) "
                    sql = sql & "INNER JOIN " & PI_Table & " AS B ON "
                    sql = sql & " B." & PI_Col & "  = '" & PI_OldCd & "' AND "
                    sql = sql & " B.HDATA_NO = H.HDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' "
                    sql = sql & "WHERE "
                    sql = sql & " H.KAISYA_CD = '" & gstrKaiCd & "' "
                ' Body tables joined to their header on DATA_NO. The header name comes from the If
                ' chain below, and a name that matches none of the earlier tests there falls to
                ' D81_SHA_HD, which is listed here for itself.
                Case "D11_URI_BD", "D32 SIR_BD", "D42_NYUSYU_BD", "D72_NYUKN_BD", "D81_SHA_HD"
                    Dim HeadTbl As String
                    If PI_Table = "D11_URI_BD" Then
                        HeadTbl = "D11_URI_HD"
                    ElseIf PI_Table = "D32 SIR_BD" Then
                        HeadTbl = "D31_SIR_HD"
                    ElseIf PI_Table = "D42_NYUSYU_BD" Then
                        HeadTbl = "D41_NYUSYU_HD"
                    ElseIf PI_Table = "D72_NYUKN_BD" Then
                        HeadTbl = "D71_NYUKN_HD"
                    Else
                        HeadTbl = "D81_SHA_HD"
                    End If

                    ' For example, D72_NYUKN_BD with column KOZA_CD produces SELECT H.CNTER FROM
                    ' D71_NYUKN_HD AS H WITH (UPDLOCK) INNER JOIN D72_NYUKN_BD AS B ON B.KOZA_CD =
                    ' '<old>' AND B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '<company>' WHERE
                    ' H.KAISYA_CD = '<company>'.
                    sql = "SELECT H.CNTER FROM " & HeadTbl & " AS H WITH (UPDLOCK) "
                    sql = sql & "INNER JOIN " & PI_Table & " AS B ON "
                    sql = sql & " B." & PI_Col & "  = '" & PI_OldCd & "' AND "
                    sql = sql & " B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' "
                    sql = sql & "WHERE"
                    sql = sql & " H.KAISYA_CD = '" & gstrKaiCd & "' "
                ' These four tables are locked by selecting KAISYA_CD instead of CNTER.
                ' PI_OtherCond is inserted before the company test, so it must be empty or end in
                ' AND.
                Case "C16_OPERATION_LOG", "LS10_SIHA", "LU10_SEIQ", "M25_FURI_TESURYO"
                    sql = "SELECT KAISYA_CD FROM " & PI_Table & " WITH (UPDLOCK) WHERE "
                    sql = sql & PI_Col & "  = '" & PI_OldCd & "' AND "
                    sql = sql & PI_OtherCond
                    sql = sql & " KAISYA_CD = '" & gstrKaiCd & "' "
                Case Else
                    ' Default branch: for example, M52_HIN with HIN_CD and X1 gives SELECT CNTER
                    ' FROM M52_HIN WITH (UPDLOCK) WHERE HIN_CD = 'X1' AND KAISYA_CD = '<company>'.
                    sql = "SELECT CNTER FROM " & PI_Table & " WITH (UPDLOCK) WHERE "
                    sql = sql & PI_Col & "  = '" & PI_OldCd & "' AND "
                    sql = sql & PI_OtherCond
                    sql = sql & " KAISYA_CD = '" & gstrKaiCd & "' "
            End Select

            'SELECT でロックをかける
            ds = New DataSet
            ' The rows are read only to take UPDLOCK and their contents are never used. In SQL
            ' Server an update lock inside a transaction is held until that transaction ends, so
            ' other sessions cannot update these rows in the meantime.
            Select Case gcnnMain.ExecuteAdapter(sql, ds, "")
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のためロックできません。(" & PI_TableJpn & ")"
                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    ' Disposed and cleared here so the Finally block sees Nothing and skips a
                    ' second Dispose.
                    ds.Dispose()
                    ds = Nothing
                    RtnVal = 0
                Case Else
                    PO_ErrMsg = "ロックに失敗しました。(" & PI_TableJpn & ")"
            End Select

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Try
                If ds Is Nothing = False Then
                    ds.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try

        Return RtnVal
    End Function

    ''' <summary>
    ''' レコードのコードを変更します
    ''' </summary>
    ''' <param name="PI_Table">テーブル名</param>
    ''' <param name="PI_Col">カラム名</param>
    ''' <param name="PI_NewCd">新コード</param>
    ''' <param name="PI_OldCd">旧コード</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns></returns>
    Public Function ChangeRec(PI_Table As String, ByVal PI_TableJpn As String,
                               PI_Col As String, PI_NewCd As String,
                               PI_OldCd As String, ByRef PO_ErrMsg As String, PI_OtherCond As String) As Integer
        ' Builds and runs a single UPDATE that replaces PI_OldCd with PI_NewCd in column PI_Col of
        ' PI_Table for the current company. PI_OtherCond must be empty or end in AND. Returns 0
        ' when RunSql reports Ok or Inv, and -255 with a message otherwise.
        Dim RtnVal As Integer = -255
        Try
            Dim sql As String
            PO_ErrMsg = ""
            ' A blank display name falls back to the table name, which ChangeInpman relies on.
            If PI_TableJpn = "" Then
                PI_TableJpn = PI_Table
            End If
            ' Both codes have their quotes doubled so that each can sit inside a quoted SQL
            ' literal.
            PI_NewCd = Replace(PI_NewCd, "'", "''")
            PI_OldCd = Replace(PI_OldCd, "'", "''")

            '処理用SQL文
            sql = ""
            ' For example, PI_Table M29_TANTO, PI_Col BUKA_CD, old B1, new B2 and an empty
            ' PI_OtherCond give UPDATE M29_TANTO SET BUKA_CD = 'B2' WHERE BUKA_CD = 'B1' AND
            ' KAISYA_CD = '<company>'.
            sql = "UPDATE " & PI_Table & " SET " _
                & PI_Col & " = '" & PI_NewCd & "' " _
                & "WHERE " _
                & PI_Col & " = '" & PI_OldCd & "' AND "
            sql = sql & PI_OtherCond
            sql = sql & " KAISYA_CD = '" & gstrKaiCd & "' "
            'sqlにて更新処理
            Select Case gcnnMain.RunSql(sql, 0)
                ' Ok and Inv both fall through to the success value below.
                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。(" & PI_TableJpn & ")"
                    Exit Try
                Case Else
                    PO_ErrMsg = "更新に失敗しました。（" & PI_TableJpn & ")"
                    Exit Try
            End Select

            RtnVal = 0

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
        Return RtnVal
    End Function

    ''' <summary>
    ''' コード変更対象のファイルを読み込み
    ''' </summary>
    ''' <param name="PI_FilePath">読み込み対象ファイル（フルパス）</param>
    ''' <param name="PI_Skip1Line">項目名があり，1行スキップ時:True</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns></returns>
    Public Function ReadFile(PI_FilePath As String, PI_Skip1Line As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Appends each data line of a tab-separated Shift-JIS file to m_ChgList as an old/new
        ' pair. The function never clears the list first, so the caller must clear it before a new
        ' read. On any invalid line it stops with -255 and a message naming the line, and pairs
        ' from earlier lines remain in the list.
        Dim RtnVal As Integer = -255
        Dim sr As System.IO.StreamReader = Nothing             '読込ストリームの作成
        Try
            Dim ChgInfo As ChgInfo
            Dim strLine As String                               '読み込んだ１行分のデータ
            Dim fld() As String                                 'タブ区切りのデータが入った配列
            Dim wkLineCnt As Integer

            PO_ErrMsg = ""

            Try
                ' Shift-JIS decoding is required for non-ASCII text in the file to read correctly.
                ' An open failure returns -255 at once with its own message, and the outer Finally
                ' still runs with sr still Nothing.
                sr = New System.IO.StreamReader(PI_FilePath, System.Text.Encoding.GetEncoding("Shift-JIS"))
            Catch ex As Exception
                PO_ErrMsg = "ファイルのオープンに失敗しました"
                Return RtnVal
            End Try

            '１行ずつ読み込む
            wkLineCnt = 1
            Do Until sr.EndOfStream
                'ファイルを１行ずつ読み込む
                strLine = sr.ReadLine()
                ' Only the first physical line is skipped, and only when PI_Skip1Line is True.
                If PI_Skip1Line = True And wkLineCnt = 1 Then
                    '1行目読み飛ばし（項目名がある場合）
                Else
                    ' A line without a tab splits into one element and is rejected below, so a
                    ' blank line in the middle of the file stops the read.
                    fld = Split(strLine, vbTab)
                    'データ件数チェック
                    If fld.Length <> 2 Then
                        PO_ErrMsg = wkLineCnt & "行目の項目が２つではありません。１行に旧コードと新コードの２つを指定してください"
                        Exit Try
                    End If
                    'データの行数チェック
                    If fld(0).Trim = "" Then
                        PO_ErrMsg = wkLineCnt & "行目の旧コードがありません。"
                        Exit Try
                    End If
                    If fld(1).Trim = "" Then
                        PO_ErrMsg = wkLineCnt & "行目の新コードがありません。"
                        Exit Try
                    End If
                    ' The comparison is exact after trimming, so a pair differing only in letter
                    ' case, such as a1 and A1, passes this check.
                    If fld(0).Trim = fld(1).Trim Then
                        PO_ErrMsg = wkLineCnt & "行目の旧コードと新コードが同じです。"
                        Exit Try
                    End If

                    ' The local structure is refilled for each line, and Add stores a copy, so
                    ' earlier entries keep their values; OyaCd defaults to an empty string.
                    ChgInfo.Initialize(fld(0).Trim, fld(1).Trim)
                    m_ChgList.Add(ChgInfo)

                End If
                wkLineCnt += 1
            Loop

            ' The reader is closed and cleared here so the Finally block does not close it again.
            sr.Close() 'ファイルを閉じる
            sr.Dispose()
            sr = Nothing

            RtnVal = 0 '成功

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Try
                If sr Is Nothing = False Then
                    sr.Close()
                    sr.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try

        Return RtnVal

    End Function

    ''' <summary>
    ''' コード変更対象のファイルを読み込み
    ''' </summary>
    ''' <param name="PI_FilePath">読み込み対象ファイル（フルパス）</param>
    ''' <param name="PI_Skip1Line">項目名があり，1行スキップ時:True</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns></returns>
    Public Function ReadFile_Genba(PI_FilePath As String, PI_Skip1Line As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Works like ReadFile but expects three tab-separated fields per line: the old GENBA code,
        ' the new GENBA code, and the parent TOKSK code, which is stored as OyaCd for
        ' ChangeGenbaCd. Lines are appended to m_ChgList, which is not cleared here.
        Dim RtnVal As Integer = -255
        Dim sr As System.IO.StreamReader = Nothing             '読込ストリームの作成
        Try
            Dim ChgInfo As ChgInfo
            Dim strLine As String                               '読み込んだ１行分のデータ
            Dim fld() As String                                 'タブ区切りのデータが入った配列
            Dim wkLineCnt As Integer

            PO_ErrMsg = ""

            Try
                sr = New System.IO.StreamReader(PI_FilePath, System.Text.Encoding.GetEncoding("Shift-JIS"))
            Catch ex As Exception
                PO_ErrMsg = "ファイルのオープンに失敗しました"
                Return RtnVal
            End Try

            '１行ずつ読み込む
            wkLineCnt = 1
            Do Until sr.EndOfStream
                'ファイルを１行ずつ読み込む
                strLine = sr.ReadLine()
                If PI_Skip1Line = True And wkLineCnt = 1 Then
                    '1行目読み飛ばし（項目名がある場合）
                Else
                    ' The line must split into exactly three fields; any other count stops the
                    ' read and reports the physical line number.
                    fld = Split(strLine, vbTab)
                    'データ件数チェック
                    If fld.Length <> 3 Then
                        PO_ErrMsg = wkLineCnt & "行目の項目が３つではありません。１行に旧コードと新コード、得意先コードの３つを指定してください"
                        Exit Try
                    End If
                    'データの行数チェック
                    If fld(0).Trim = "" Then
                        PO_ErrMsg = wkLineCnt & "行目の旧コードがありません。"
                        Exit Try
                    End If
                    If fld(1).Trim = "" Then
                        PO_ErrMsg = wkLineCnt & "行目の新コードがありません。"
                        Exit Try
                    End If
                    If fld(0).Trim = fld(1).Trim Then
                        PO_ErrMsg = wkLineCnt & "行目の旧コードと新コードが同じです。"
                        Exit Try
                    End If
                    ' The third field is trimmed and stored as OyaCd. Only the first two fields
                    ' are checked for blanks above.
                    ChgInfo.Initialize(fld(0).Trim, fld(1).Trim, fld(2).Trim)
                    m_ChgList.Add(ChgInfo)

                End If
                wkLineCnt += 1
            Loop

            sr.Close() 'ファイルを閉じる
            sr.Dispose()
            sr = Nothing

            RtnVal = 0 '成功

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Try
                If sr Is Nothing = False Then
                    sr.Close()
                    sr.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try

        Return RtnVal

    End Function

    ''' <summary>
    ''' コード変更対象のファイルを読み込み（商品分類1：親指定）
    ''' </summary>
    ''' <param name="PI_FilePath"></param>
    ''' <param name="PI_Skip1Line"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Public Function ReadFile_HinBnr(PI_FilePath As String, PI_Skip1Line As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Reads level-1 HIN_BNR pairs: two tab-separated fields per line, appended to
        ' m_ChgList_HinBnr with both parent codes set to empty strings. ChangeHinBnrCd later uses
        ' those empty parents in its M51_HIN_BNR condition.
        Dim RtnVal As Integer = -255

        Dim sr As System.IO.StreamReader = Nothing             '読込ストリームの作成
        Try
            Dim ChgInfo As ChgInfo_HinBnr
            Dim strLine As String                               '読み込んだ１行分のデータ
            Dim fld() As String                                 'タブ区切りのデータが入った配列
            Dim wkLineCnt As Integer

            PO_ErrMsg = ""

            Try
                sr = New System.IO.StreamReader(PI_FilePath, System.Text.Encoding.GetEncoding("Shift-JIS"))
            Catch ex As Exception
                PO_ErrMsg = "ファイルのオープンに失敗しました"
                Return RtnVal
            End Try

            '１行ずつ読み込む
            wkLineCnt = 1
            Do Until sr.EndOfStream
                'ファイルを１行ずつ読み込む
                strLine = sr.ReadLine()
                If PI_Skip1Line = True And wkLineCnt = 1 Then
                    '1行目読み飛ばし（項目名がある場合）
                Else
                    ' Exactly two fields are required, the same as in ReadFile.
                    fld = Split(strLine, vbTab)
                    'データ件数チェック
                    If fld.Length <> 2 Then
                        PO_ErrMsg = wkLineCnt & "行目の項目が２つではありません。１行に旧コードと新コードの２つを指定してください"
                        Exit Try
                    End If
                    'データの行数チェック
                    If fld(0).Trim = "" Then
                        PO_ErrMsg = wkLineCnt & "行目の旧コードがありません。"
                        Exit Try
                    End If
                    If fld(1).Trim = "" Then
                        PO_ErrMsg = wkLineCnt & "行目の新コードがありません。"
                        Exit Try
                    End If
                    If fld(0).Trim = fld(1).Trim Then
                        PO_ErrMsg = wkLineCnt & "行目の旧コードと新コードが同じです。"
                        Exit Try
                    End If
                    ' Both parent fields are given as empty strings, so level-1 rows are matched
                    ' with empty HIN_BNR_CD1 and HIN_BNR_CD2.
                    ChgInfo.Initialize(fld(0).Trim, fld(1).Trim, "", "")
                    m_ChgList_HinBnr.Add(ChgInfo)

                End If
                wkLineCnt += 1
            Loop

            sr.Close() 'ファイルを閉じる
            sr.Dispose()
            sr = Nothing

            RtnVal = 0 '成功

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Try
                If sr Is Nothing = False Then
                    sr.Close()
                    sr.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try

        Return RtnVal
    End Function

    ''' <summary>
    ''' コード変更対象のファイルを読み込み(商品分類2:第1次親指定)
    ''' </summary>
    ''' <param name="PI_FilePath"></param>
    ''' <param name="PI_Skip1Line"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Public Function ReadFile_HinBnr2(PI_FilePath As String, PI_Skip1Line As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Reads level-2 HIN_BNR pairs: three fields per line, the third being the level-1 parent
        ' code, which must not be blank. The entries are appended to m_ChgList_HinBnr with HinBnr2
        ' left empty.
        Dim RtnVal As Integer = -255

        Dim sr As System.IO.StreamReader = Nothing             '読込ストリームの作成
        Try
            Dim ChgInfo As ChgInfo_HinBnr
            Dim strLine As String                               '読み込んだ１行分のデータ
            Dim fld() As String                                 'タブ区切りのデータが入った配列
            Dim wkLineCnt As Integer

            PO_ErrMsg = ""

            Try
                sr = New System.IO.StreamReader(PI_FilePath, System.Text.Encoding.GetEncoding("Shift-JIS"))
            Catch ex As Exception
                PO_ErrMsg = "ファイルのオープンに失敗しました"
                Return RtnVal
            End Try

            '１行ずつ読み込む
            wkLineCnt = 1
            Do Until sr.EndOfStream
                'ファイルを１行ずつ読み込む
                strLine = sr.ReadLine()
                If PI_Skip1Line = True And wkLineCnt = 1 Then
                    '1行目読み飛ばし（項目名がある場合）
                Else
                    fld = Split(strLine, vbTab)
                    'データ件数チェック
                    If fld.Length <> 3 Then
                        ' gstrHIN_BNR1 supplies the label shown for the parent field in this
                        ' message and in the blank-field message below.
                        PO_ErrMsg = wkLineCnt & "行目の項目が３つではありません。１行に旧コードと新コードと" & gstrHIN_BNR1 & "コードの３つを指定してください"
                        Exit Try
                    End If
                    'データの行数チェック
                    If fld(0).Trim = "" Then
                        PO_ErrMsg = wkLineCnt & "行目の旧コードがありません。"
                        Exit Try
                    End If
                    If fld(1).Trim = "" Then
                        PO_ErrMsg = wkLineCnt & "行目の新コードがありません。"
                        Exit Try
                    End If
                    If fld(2).Trim = "" Then
                        PO_ErrMsg = wkLineCnt & "行目の" & gstrHIN_BNR1 & "コードがありません。"
                        Exit Try
                    End If
                    If fld(0).Trim = fld(1).Trim Then
                        PO_ErrMsg = wkLineCnt & "行目の旧コードと新コードが同じです。"
                        Exit Try
                    End If
                    ' The parent goes into HinBnr1, which ChangeHinBnrCd uses both for the level-2
                    ' lookups and for its update conditions.
                    ChgInfo.Initialize(fld(0).Trim, fld(1).Trim, fld(2).Trim, "")
                    m_ChgList_HinBnr.Add(ChgInfo)

                End If
                wkLineCnt += 1
            Loop

            sr.Close() 'ファイルを閉じる
            sr.Dispose()
            sr = Nothing

            RtnVal = 0 '成功

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Try
                If sr Is Nothing = False Then
                    sr.Close()
                    sr.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try

        Return RtnVal
    End Function

    ''' <summary>
    ''' コード変更対象のファイルを読み込み(商品分類3:第2次親指定)
    ''' </summary>
    ''' <param name="PI_FilePath"></param>
    ''' <param name="PI_Skip1Line"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Public Function ReadFile_HinBnr3(PI_FilePath As String, PI_Skip1Line As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Reads level-3 HIN_BNR pairs: four fields per line, the level-1 and level-2 parent codes
        ' following the old and new codes. The entries are appended to m_ChgList_HinBnr.
        Dim RtnVal As Integer = -255

        Dim sr As System.IO.StreamReader = Nothing             '読込ストリームの作成
        Try
            Dim ChgInfo As ChgInfo_HinBnr
            Dim strLine As String                               '読み込んだ１行分のデータ
            Dim fld() As String                                 'タブ区切りのデータが入った配列
            Dim wkLineCnt As Integer

            PO_ErrMsg = ""

            Try
                sr = New System.IO.StreamReader(PI_FilePath, System.Text.Encoding.GetEncoding("Shift-JIS"))
            Catch ex As Exception
                PO_ErrMsg = "ファイルのオープンに失敗しました"
                Return RtnVal
            End Try

            '１行ずつ読み込む
            wkLineCnt = 1
            Do Until sr.EndOfStream
                'ファイルを１行ずつ読み込む
                strLine = sr.ReadLine()
                If PI_Skip1Line = True And wkLineCnt = 1 Then
                    '1行目読み飛ばし（項目名がある場合）
                Else
                    ' Exactly four fields are required; blank checks below cover only the old and
                    ' new codes.
                    fld = Split(strLine, vbTab)
                    'データ件数チェック
                    If fld.Length <> 4 Then
                        PO_ErrMsg = wkLineCnt & "行目の項目が４つではありません。１行に旧コードと新コードと" & gstrHIN_BNR1 & "コードと" & gstrHIN_BNR2 & "コードの４つを指定してください"
                        Exit Try
                    End If
                    'データの行数チェック
                    If fld(0).Trim = "" Then
                        PO_ErrMsg = wkLineCnt & "行目の旧コードがありません。"
                        Exit Try
                    End If
                    If fld(1).Trim = "" Then
                        PO_ErrMsg = wkLineCnt & "行目の新コードがありません。"
                        Exit Try
                    End If
                    If fld(0).Trim = fld(1).Trim Then
                        PO_ErrMsg = wkLineCnt & "行目の旧コードと新コードが同じです。"
                        Exit Try
                    End If
                    ' Both parents are stored, and ChangeHinBnrCd uses both for the level-3
                    ' lookups and its HIN_BNR_CD1 and HIN_BNR_CD2 conditions.
                    ChgInfo.Initialize(fld(0).Trim, fld(1).Trim, fld(2).Trim, fld(3).Trim)
                    m_ChgList_HinBnr.Add(ChgInfo)

                End If
                wkLineCnt += 1
            Loop

            sr.Close() 'ファイルを閉じる
            sr.Dispose()
            sr = Nothing

            RtnVal = 0 '成功

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Try
                If sr Is Nothing = False Then
                    sr.Close()
                    sr.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try

        Return RtnVal
    End Function

    ''' <summary>
    ''' 履歴取得
    ''' 対象は"ファイルコード変換"とする
    ''' 部分一致の履歴(UNYO_VAL)を取得する
    ''' </summary>
    ''' <param name="PI_TaisyoNm">対象マスタ名</param>
    ''' <param name="PO_Date_Inpman"></param>
    ''' <param name="PO_Info"></param>
    ''' <param name="PO_Nm"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Public Function ReadRireki(ByVal PI_TaisyoNm As String,
                               ByRef PO_Date_Inpman As List(Of String), ByRef PO_Info As List(Of String), ByRef PO_Nm As List(Of String),
                               ByRef PO_ErrMsg As String) As Integer
        ' Fills three parallel lists from C15_UNYO rows with PG_ID 'F70' for the current company,
        ' so index i in each list refers to the same row. Returns 0 when rows were read or none
        ' matched, and -255 on a lock conflict, another query failure or an exception.
        Dim RtnVal As Integer = -255
        Dim sql As String
        Dim ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""
            ' The lists are ByRef and must already exist, since calling Clear on Nothing throws
            ' and the Catch then returns -255.
            PO_Date_Inpman.Clear()
            PO_Info.Clear()
            PO_Nm.Clear()
            sql = ""
            sql = "SELECT UNYO_VAL, BIKOU_1, BIKOU_2 FROM C15_UNYO "
            sql = sql & "WHERE "
            ' A blank name adds no filter. Otherwise UNYO_VAL must start with the trimmed name;
            ' only quotes are escaped, so % or _ in the name still act as LIKE wildcards.
            If PI_TaisyoNm.Trim <> "" Then
                sql = sql & " UNYO_VAL LIKE '" & Replace(PI_TaisyoNm.Trim, "'", "''") & "%' AND "
            End If
            sql = sql & " PG_ID = 'F70' AND KAISYA_CD = '" & gstrKaiCd & "' "
            ' BIKOU_1 is sorted descending as text. For the history text built by the Change*
            ' functions, which shares one prefix and has a fixed-width timestamp, this puts the
            ' latest entries first.
            sql = sql & "ORDER BY BIKOU_1 DESC "


            ds = New DataSet
            Select Case gcnnMain.ExecuteAdapter(sql, ds, "")
                ' Each row adds one item to each of the three lists in the same order, which keeps
                ' them aligned.
                Case Com01Def.Com01Err.Ok
                    For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                        PO_Date_Inpman.Add(ds.Tables(0).Rows(i).Item("BIKOU_1").ToString.Trim)
                        PO_Info.Add(ds.Tables(0).Rows(i).Item("UNYO_VAL").ToString.Trim)
                        PO_Nm.Add(ds.Tables(0).Rows(i).Item("BIKOU_2").ToString.Trim)
                    Next
                ' Inv returns 0 and leaves the lists empty, the same as a search that found
                ' nothing.
                Case Com01Def.Com01Err.Inv
                    RtnVal = 0
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため履歴の取得に失敗しました。"
                    Exit Try
                Case Else
                    PO_ErrMsg = "履歴の取得に失敗しました。"
                    Exit Try
            End Select

            ds.Dispose()
            ds = Nothing

            RtnVal = 0

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Try
                If ds Is Nothing = False Then
                    ds.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try

        Return RtnVal

    End Function

    ''' <summary>
    ''' 新コードのチェック
    ''' </summary>
    ''' <param name="PI_Taisyo"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Public Function ChangeErrCheck(ByVal PI_Taisyo As enmTaisyo, ByRef PO_ErrMsg As String) As Integer
        ' Runs before a change and stops at the first failing pair. It checks each new code in
        ' m_ChgList for full-width characters, single quotes and the length limit of the selected
        ' kind, and for TanCd also checks the old code. For the HIN_BNR kinds it then applies the
        ' same checks to m_ChgList_HinBnr with a limit of 4. Returns 0 when every pair passes.
        Dim RtnVal As Integer = -255
        ' Shift_JIS encodes half-width characters in one byte and full-width characters in two,
        ' which the byte-count test below relies on.
        Dim EC As Encoding = Encoding.GetEncoding("Shift_JIS")

        Try
            PO_ErrMsg = ""
            'チェック""全角が入っていないか
            'チェック""半角「'」が入っていないか(''にされてしまうため)
            'チェック""桁数が足りない

            For i As Integer = 0 To m_ChgList.Count - 1

                ' For example, AB is 2 bytes for 2 characters and passes, while a code of one
                ' ASCII letter plus one full-width character is 3 bytes for 2 characters and is
                ' rejected.
                If EC.GetByteCount(m_ChgList.Item(i).NewCd) <> m_ChgList.Item(i).NewCd.Length Then
                    PO_ErrMsg = "新コード [ " + m_ChgList.Item(i).NewCd + " ] に全角文字が入っています"
                    Exit Try
                End If

                If m_ChgList.Item(i).NewCd.IndexOf("'") >= 0 Then
                    PO_ErrMsg = "新コード [ " + m_ChgList.Item(i).NewCd + " ] に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています"
                    Exit Try
                End If

                ' Length is counted in characters, which equals bytes once full-width characters
                ' have been ruled out. The limits are 14 for TokskCd, SirskCd and HinCd, 6 for
                ' GenbaCd, 7 for KozaCd, 2 for JigyouCd, and 4 for every other kind.
                Select Case PI_Taisyo
                    Case enmTaisyo.TokskCd
                        If m_ChgList.Item(i).NewCd.Length > 14 Then
                            PO_ErrMsg = "新コード [ " + m_ChgList.Item(i).NewCd + " ] の桁数が" & 14 & "桁を超えています"
                            Exit Try
                        End If
                    Case enmTaisyo.GenbaCd
                        If m_ChgList.Item(i).NewCd.Length > 6 Then
                            PO_ErrMsg = "新コード [ " + m_ChgList.Item(i).NewCd + " ] の桁数が" & 6 & "桁を超えています"
                            Exit Try
                        End If
                    Case enmTaisyo.SirskCd
                        If m_ChgList.Item(i).NewCd.Length > 14 Then
                            PO_ErrMsg = "新コード [ " + m_ChgList.Item(i).NewCd + " ] の桁数が" & 14 & "桁を超えています"
                            Exit Try
                        End If
                    Case enmTaisyo.HinCd
                        If m_ChgList.Item(i).NewCd.Length > 14 Then
                            PO_ErrMsg = "新コード [ " + m_ChgList.Item(i).NewCd + " ] の桁数が" & 14 & "桁を超えています"
                            Exit Try
                        End If
                    Case enmTaisyo.SoukoCd
                        If m_ChgList.Item(i).NewCd.Length > 4 Then
                            PO_ErrMsg = "新コード [ " + m_ChgList.Item(i).NewCd + " ] の桁数が" & 4 & "桁を超えています"
                            Exit Try
                        End If
                    Case enmTaisyo.JigyouCd
                        If m_ChgList.Item(i).NewCd.Length > 2 Then
                            PO_ErrMsg = "新コード [ " + m_ChgList.Item(i).NewCd + " ] の桁数が" & 2 & "桁を超えています"
                            Exit Try
                        End If
                    Case enmTaisyo.BukaCd
                        If m_ChgList.Item(i).NewCd.Length > 4 Then
                            PO_ErrMsg = "新コード [ " + m_ChgList.Item(i).NewCd + " ] の桁数が" & 4 & "桁を超えています"
                            Exit Try
                        End If
                    Case enmTaisyo.TanCd
                        ' Code 9999 is refused as both the old and the new TAN code.
                        If m_ChgList.Item(i).OldCd = "9999" Then
                            PO_ErrMsg = "旧コードに管理者の担当者コード [ 9999] は指定できません"
                            Exit Try
                        End If
                        If m_ChgList.Item(i).NewCd = "9999" Then
                            PO_ErrMsg = "新コードに管理者の担当者コード [ 9999] は指定できません"
                            Exit Try
                        End If

                        'ログイン中の担当者の場合
                        If m_ChgList.Item(i).OldCd = gstrInpMan Then
                            PO_ErrMsg = "ログイン担当者のコードを変更することはできません" & vbCrLf &
                                        "別の担当者でログインして担当者コードを変更してください"
                            Exit Try
                        End If

                        If m_ChgList.Item(i).NewCd.Length > 4 Then
                            PO_ErrMsg = "新コード [ " + m_ChgList.Item(i).NewCd + " ] の桁数が" & 4 & "桁を超えています"
                            Exit Try
                        End If
                    Case enmTaisyo.KozaCd
                        If m_ChgList.Item(i).NewCd.Length > 7 Then
                            PO_ErrMsg = "新コード [ " + m_ChgList.Item(i).NewCd + " ] の桁数が" & 7 & "桁を超えています"
                            Exit Try
                        End If
                    Case enmTaisyo.TokskBnrCd
                        If m_ChgList.Item(i).NewCd.Length > 4 Then
                            PO_ErrMsg = "新コード [ " + m_ChgList.Item(i).NewCd + " ] の桁数が" & 4 & "桁を超えています"
                            Exit Try
                        End If
                    Case enmTaisyo.SirskBnrCd
                        If m_ChgList.Item(i).NewCd.Length > 4 Then
                            PO_ErrMsg = "新コード [ " + m_ChgList.Item(i).NewCd + " ] の桁数が" & 4 & "桁を超えています"
                            Exit Try
                        End If
                    Case enmTaisyo.HinBnrCd1, enmTaisyo.HinBnrCd2, enmTaisyo.HinBnrCd3
                        If m_ChgList.Item(i).NewCd.Length > 4 Then
                            PO_ErrMsg = "新コード [ " + m_ChgList.Item(i).NewCd + " ] の桁数が" & 4 & "桁を超えています"
                            Exit Try
                        End If
                    Case enmTaisyo.SeibiBnrCd
                        If m_ChgList.Item(i).NewCd.Length > 4 Then
                            PO_ErrMsg = "新コード [ " + m_ChgList.Item(i).NewCd + " ] の桁数が" & 4 & "桁を超えています"
                            Exit Try
                        End If
                End Select

            Next

            ' Product category pairs are held in m_ChgList_HinBnr, so their new codes are checked here.
            If PI_Taisyo = enmTaisyo.HinBnrCd1 Or PI_Taisyo = enmTaisyo.HinBnrCd2 Or PI_Taisyo = enmTaisyo.HinBnrCd3 Then
                ' These checks repeat the full-width, quote and 4-character rules for the HIN_BNR
                ' pairs, which are the lists that ChangeHinBnrCd actually uses.
                For i As Integer = 0 To m_ChgList_HinBnr.Count - 1
                    If EC.GetByteCount(m_ChgList_HinBnr.Item(i).NewCd) <> m_ChgList_HinBnr.Item(i).NewCd.Length Then
                        PO_ErrMsg = "新コード [ " + m_ChgList_HinBnr.Item(i).NewCd + " ] に全角文字が入っています"
                        Exit Try
                    End If
                    If m_ChgList_HinBnr.Item(i).NewCd.IndexOf("'") >= 0 Then
                        PO_ErrMsg = "新コード [ " + m_ChgList_HinBnr.Item(i).NewCd + " ] に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています"
                        Exit Try
                    End If
                    If m_ChgList_HinBnr.Item(i).NewCd.Length > 4 Then
                        PO_ErrMsg = "新コード [ " + m_ChgList_HinBnr.Item(i).NewCd + " ] の桁数が" & 4 & "桁を超えています"
                        Exit Try
                    End If
                Next
            End If

            RtnVal = 0

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RtnVal

    End Function


    ''' <summary>
    ''' 新旧コード
    ''' </summary>
    Public Structure ChgInfo
        ''' <summary>
        ''' Old code of a pair, trimmed by the ReadFile functions before it is stored.
        ''' </summary>
        Dim OldCd As String                 '旧コード
        Dim NewCd As String                 '新コード
        ''' <summary>
        ''' Empty for plain pairs; for GENBA pairs it holds the TOKSK code that ChangeGenbaCd uses
        ''' to scope its lookups and updates.
        ''' </summary>
        Dim OyaCd As String                 '親(現場の時は得意先ｺｰﾄﾞ)

        ''' <summary>
        ''' Sets all three fields at once, with an omitted parent becoming an empty string, so a
        ''' reused structure never keeps the previous line's values.
        ''' </summary>
        Public Sub Initialize(ByVal PI_OldCd As String, ByVal PI_NewCd As String, Optional ByVal PI_OyaCd As String = "")
            OldCd = PI_OldCd
            NewCd = PI_NewCd
            OyaCd = PI_OyaCd
        End Sub

    End Structure

    ''' <summary>
    ''' 新旧コード(商品分類用)
    ''' </summary>
    Public Structure ChgInfo_HinBnr
        Dim OldCd As String                 '旧コード
        Dim NewCd As String                 '新コード
        ''' <summary>
        ''' First-level parent code; it is empty for level-1 pairs and is used in lookups and WHERE
        ''' conditions for levels 2 and 3.
        ''' </summary>
        Dim HinBnr1 As String                 '親(商品分類２・３の時の第1次親ｺｰﾄﾞ)
        ''' <summary>
        ''' Second-level parent code, set only by ReadFile_HinBnr3 and empty for the other levels.
        ''' </summary>
        Dim HinBnr2 As String                 '親(商品分類3の時第2次親ｺｰﾄﾞ)

        ''' <summary>
        ''' Assigns all four fields, so the local structure reused by each ReadFile_HinBnr function
        ''' starts every line clean.
        ''' </summary>
        Public Sub Initialize(ByVal PI_OldCd As String, ByVal PI_NewCd As String, ByVal PI_HinBnrCd1 As String,
                              ByVal PI_HinBnrCd2 As String)
            OldCd = PI_OldCd
            NewCd = PI_NewCd
            HinBnr1 = PI_HinBnrCd1
            HinBnr2 = PI_HinBnrCd2
        End Sub

    End Structure

    ''' <summary>
    ''' One update target: a physical table name, a display name used in error messages, and the
    ''' column to rewrite. Tables with several code columns appear once per column.
    ''' </summary>
    Private Structure typCdChange
        Dim tblNm As String
        Dim tblJpnNm As String
        Dim ColNm As String

        ''' <summary>
        ''' Assigns all three fields together, which is why an entry filled without a prior reset is
        ''' still complete.
        ''' </summary>
        Public Sub SetValue(ByVal PI_tblNm As String, ByVal PI_JpnNm As String, ByVal PI_ColNm As String)
            tblNm = PI_tblNm
            tblJpnNm = PI_JpnNm
            ColNm = PI_ColNm
        End Sub

    End Structure

    ''' <summary>
    ''' Values run from 0 to 14 in declaration order, so TokskCd is 0, HinBnrCd1 to HinBnrCd3 are 11
    ''' to 13, and SeibiBnrCd is 14. ChangeErrCheck chooses its length rules by these values.
    ''' </summary>
    Public Enum enmTaisyo As Integer
        TokskCd = 0
        GenbaCd
        SirskCd
        HinCd
        SoukoCd
        JigyouCd
        BukaCd
        TanCd
        KozaCd
        TokskBnrCd
        SirskBnrCd
        HinBnrCd1
        HinBnrCd2
        HinBnrCd3
        SeibiBnrCd
    End Enum

End Module
