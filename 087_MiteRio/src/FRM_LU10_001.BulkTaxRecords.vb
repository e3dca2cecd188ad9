Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.MultiRow
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Input.Validation.Rules
Imports VBReport.Document
Imports VBReport.Viewer
Imports FarPoint.Win.Spread.Model


Partial Public Class FRM_LU10_001
    Inherits FRM_COM01_001

#Region "定数"

#End Region

#Region "メンバ定数"

#End Region

#Region "一括税転記実行"

    ''' <summary>
    ''' 消費税転記を行う
    ''' </summary>
    ''' <param name="PI_MntYmd">処理対象月</param>
    ''' <param name="PO_SaiWrnMsg">再処理警告メッセージ</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ(OUT)</param>
    ''' <returns>0:OK, other:NG</returns>
    ''' <remarks></remarks>
    Private Function UpdateIkkatuZeiDenpyo_Ikkatu(ByVal PI_MntYmd As String, ByRef PO_SaiWrnMsg As String, ByRef PO_ErrMsg As String) As Integer

        Dim RtnInt As Integer               '関数戻り値
        Dim sql As System.Text.StringBuilder    'SQL(Select)
        Dim ds As DataSet                       'データセット
        Dim drDenpyoStru As New List(Of CLS_D11_Uri.gtypUriHd) 'データレコードのリスト
        Dim lineCount As Integer = 0
        Dim Wk_InpRec As CLS_D11_Uri.gtypUriHd = New CLS_D11_Uri.gtypUriHd

        ' -255 is set first, so every Exit Function and the Catch report failure. Only a run that
        ' reaches the end returns 0.
        UpdateIkkatuZeiDenpyo_Ikkatu = -255

        Try

            'パラメータ初期化
            PO_SaiWrnMsg = ""
            PO_ErrMsg = ""
            ' lineCount is the progress row this method drives. It is 1 here, where
            ' Insert_R13_KAISYA_YOTEI uses 4. ShowProgress gets m_SelLst.Count as its total, and
            ' CountUp below moves it one step per selected billing customer.
            lineCount = 1

            '進捗表示("D11_URI_HD, D12_URI_BD登録")
            Call m_frmSyori.ShowProgress(lineCount, 0, m_SelLst.Count)

            ' The search conditions are reset and then filled so that GetDenpyoLst returns the
            ' bulk-tax slips made earlier. These slips are credit sales with DEN_NO 999999999, for
            ' the chosen billing customers and for the closing date on screen.
            With m_clsUri.m_Joken
                .Initialize()

                'D11_URI_HDの検索条件(更新対象のHEADER取得用)
                .DenNo_Fr = "999999999"
                ' 999999999 is the same DEN_NO that MakeUriStruct gives every slip it builds, so a
                ' rerun for the same date finds its own earlier slips.
                .DenNo_To = .DenNo_Fr
                .GenkakeFl = FKDef.genmGenKakeFl.Kake

                ' A single code is assigned bare. Several codes are each wrapped in quotes and
                ' joined with commas, so A and B give 'A','B'.
                If m_SelLst.Count = 1 Then
                    '請求先コードが1件の時
                    .SeqskCd = m_SelLst(0).SEQSK_CD
                Else
                    '請求先コードが複数件の時
                    For i As Integer = 0 To m_SelLst.Count - 1
                        ' The comma is added before every code except the first.
                        If i <> 0 Then
                            .SeqskCd += ","
                        End If
                        .SeqskCd += "'" & m_SelLst(i).SEQSK_CD & "'"
                    Next
                End If

                ' The closing-date range and the slip-date range both collapse to the one date
                ' entered on screen.
                .SimeYmdInit_Fr = Me.txtSimeYmd.Text
                .SimeYmdInit_To = .SimeYmdInit_Fr
                .DenYmd_Fr = Me.txtSimeYmd.Text
                .DenYmd_To = .DenYmd_Fr

                .SimeYmdInit_Fr = Me.txtSimeYmd.Text
                .SimeYmdInit_To = .SimeYmdInit_Fr
                .DenYmd_Fr = Me.txtSimeYmd.Text
                .DenYmd_To = .DenYmd_Fr

            End With

            '削除対象の売上伝票ヘッダ情報の取得を行う。
            RtnInt = m_clsUri.GetDenpyoLst(drDenpyoStru, PO_ErrMsg, True)

            ' 0 means headers were returned, and each one is deleted below. 15 skips the deletes
            ' and goes on to the insert phase. Any other code exits with -255 and the message
            ' GetDenpyoLst left.
            Select Case RtnInt
                Case 0  'OK

                    '更新対象のヘッダレコードを一つずつ処理する(ここでは消費税伝票を削除)
                    For i As Integer = 0 To drDenpyoStru.Count - 1

                        ' The deletion works on Wk_InpRec, a Clone of the listed header, with only
                        ' its update instruction changed.
                        Wk_InpRec = drDenpyoStru(i).Clone

                        '対象データに対する消費税伝票の削除指示
                        With Wk_InpRec
                            .KousinSiji = CLS_D11_Uri.enmKouSiji.Del
                        End With

                        'データ更新処理(一括消費税用伝票削除処理)
                        RtnInt = m_clsUri.DeleteOneDenpyo_IkkatuZei(Wk_InpRec, PI_MntYmd, False, PO_ErrMsg, False)
                        ' The first failing delete stops the run with that call's message. Later
                        ' headers are not attempted.
                        If RtnInt <> 0 Then Exit Function

                    Next   'データ一つ更新ループここまで

                ' 15 falls through, so the insert phase still runs with nothing deleted.
                Case 15

                Case Else
                    Exit Function
            End Select

            '==============
            ' 追加処理
            '==============
            'ワークテーブルから消費税の集計を取得する
            ds = New DataSet

            sql = New System.Text.StringBuilder()
            sql.Length = 0

            ' This reads into table 0. It sums IKKATUZEI and HASU_ZEI per billing customer,
            ' customer, site, tax code and rate, over the DATA_FL = 2 credit-sale work rows of
            ' this terminal and company. Rows where both amounts are 0 are dropped before the
            ' sums, so a group made only of such rows yields no row. For example, two rows of rate
            ' 10 with IKKATUZEI 300 and 200 give one row with IKKATUZEI 500.
            sql.Append("SELECT ")
            sql.Append(" SEQSK_CD, TOKSK_CD, GENBA_CD, ZEIRIT, KAZEI_CD, SUM(IKKATUZEI) AS IKKATUZEI, SUM(HASU_ZEI) AS HASU_ZEI ")
            sql.Append("FROM ")
            sql.Append(" WLU10_SEIQ_SIME_2 ")
            sql.Append("WHERE")
            sql.Append(" DATA_FL = 2 AND ")
            sql.Append(" NOT (IKKATUZEI = 0 AND HASU_ZEI = 0 ) AND ")
            sql.Append(" GENKAKE_FL = " & FKDef.genmGenKakeFl.Kake & " AND ")
            sql.Append(" TANID = '" & FK01.gstrTanmatu & "' AND KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            sql.Append("GROUP BY SEQSK_CD, TOKSK_CD, GENBA_CD, KAZEI_CD, ZEIRIT ")

            If FK01.gcnnMain.ExecuteAdapter(sql.ToString(), ds, "") < 0 Then
                PO_ErrMsg = "ワークテーブルの読み込みに失敗しました"
                Exit Function
            End If

            ' The builder is reused for a second query. Its result goes into table SEQ_TOK_GENBA
            ' of the same DataSet. It lists every distinct billing customer, customer and site
            ' pair in this terminal's work rows, whatever DATA_FL they carry.
            sql.Length = 0
            sql.AppendLine("SELECT DISTINCT SEQSK_CD, TOKSK_CD, GENBA_CD FROM WLU10_SEIQ_SIME_2")
            sql.AppendLine("WHERE ")
            sql.AppendLine(" TANID = '" & FK01.gstrTanmatu & "' AND KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            sql.AppendLine("ORDER BY  ")
            sql.AppendLine(" SEQSK_CD, TOKSK_CD, GENBA_CD")

            If FK01.gcnnMain.ExecuteAdapter(sql.ToString(), ds, "SEQ_TOK_GENBA") < 0 Then
                PO_ErrMsg = "ワークテーブルの読み込みに失敗しました（請求先コード、得意先コード、現場コード）"
                Exit Function
            End If

            ' Only the tax sums table is checked. When it is empty, nothing is inserted and the
            ' method still returns 0, keeping the deletes above.
            If ds.Tables(0).Rows.Count <> 0 Then
                For i As Integer = 0 To m_SelLst.Count - 1
                    ' These are the customer and site combinations of one selected billing
                    ' customer, sorted by customer then site. So slips are written in that order
                    ' within each billing customer.
                    Dim drSeqskTok As DataRow() = ds.Tables("SEQ_TOK_GENBA").Select("SEQSK_CD = '" & m_SelLst(i).SEQSK_CD & "'", " TOKSK_CD, GENBA_CD")
                    For j As Integer = 0 To drSeqskTok.Length - 1
                        ' This picks the tax sum rows for exactly this combination, one row per
                        ' tax code and rate. A site with rates 8 and 10 gives two rows, and so one
                        ' slip with two body lines.
                        Dim drDenpyo As DataRow() = ds.Tables(0).Select("SEQSK_CD = '" & m_SelLst(i).SEQSK_CD & "'" & _
                                                                             "AND TOKSK_CD = '" & CStr(drSeqskTok(j).Item("TOKSK_CD")) & "'" & _
                                                                             "AND GENBA_CD = '" & CStr(drSeqskTok(j).Item("GENBA_CD")) & "'")

                        ' A combination with no tax sums, such as one with only DATA_FL 1 rows,
                        ' gets no slip.
                        If drDenpyo.Length > 0 Then
                            '消費税明細行を作成
                            RtnInt = Me.MakeUriStruct(m_SelLst(i), CStr(drSeqskTok(j).Item("TOKSK_CD")), CStr(drSeqskTok(j).Item("GENBA_CD")), drDenpyo, Wk_InpRec, PO_ErrMsg)
                            If RtnInt <> 0 Then Exit Function

                            '１データ書き込み
                            RtnInt = m_clsUri.InsertOneDenpyo_IkkatuZei(Wk_InpRec, PI_MntYmd, False, PO_ErrMsg, PO_SaiWrnMsg, False)
                            If RtnInt <> 0 Then Exit Function
                        End If
                    Next

                    ' Progress moves once per selected billing customer, not per slip. DoEvents
                    ' lets the cancel button register, and cancel is checked only between billing
                    ' customers. This method does not remove slips already inserted for earlier
                    ' ones.
                    Call m_frmSyori.CountUp(lineCount)
                    Application.DoEvents()
                    If m_frmSyori.CancelClicked = True Then
                        PO_ErrMsg = "処理を中止しました"
                        Exit Function
                    End If

                Next
            End If

            UpdateIkkatuZeiDenpyo_Ikkatu = 0

        Catch ex As Exception
            ' Frame 0 of a trace taken here is this method, so the message names this class and
            ' method. The result stays -255.
            Dim objStackTrace As StackTrace = New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + objStackFrame.GetMethod().ReflectedType.ToString() + vbCrLf + objStackFrame.GetMethod().Name
        End Try

    End Function

#End Region

#Region "回収予定データ作成"

    ''' <summary>
    ''' 選択された請求先ごとに回収予定データ(R13_KAISYU_YOTEI)を作成する
    ''' </summary>
    ''' <param name="PI_MntYmd">売上日付</param>
    ''' <param name="PO_SaiWrnMsg">再処理警告メッセージ</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常 other:異常</returns>
    ''' <remarks></remarks>
    Private Function Insert_R13_KAISYU_YOTEI(ByVal PI_MntYmd As String, ByRef PO_SaiWrnMsg As String, ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Integer               '関数の戻り値
        Dim sql As New System.Text.StringBuilder   'SQL
        Dim wkKaisyu As CLS_M23_Kaisyu.gtypKaisyu = New CLS_M23_Kaisyu.gtypKaisyu()
        Dim cErr As Com01Def.Com01Err
        Dim strKbn As String = ""   '回収・支払区分
        ' WTUKI_KURIAGE is the progress row index this method passes to ShowProgress and CountUp.
        ' It is set to 4 below.
        Dim WTUKI_KURIAGE As Integer
        Dim wkSimeYmd As String
        Dim ds As DataSet
        Dim lngRecCnt As Integer = 0

        ' -255 stays unless the end is reached. A 15 is returned directly when the database
        ' reports Inv.
        Insert_R13_KAISYU_YOTEI = -255
        WTUKI_KURIAGE = 4

        Try
            PO_SaiWrnMsg = ""
            PO_ErrMsg = ""

            'Command生成
            sql.Length = 0

            '回収予定データの削除
            sql.AppendLine("DELETE FROM R13_KAISYU_YOTEI ")
            sql.AppendLine("WHERE ")
            ' The subquery closes after its KAISYA_CD line. The SIME_YMD, DATA_NO and KAISYA_CD
            ' tests therefore filter R13_KAISYU_YOTEI itself. Only DATA_NO 0 rows for the entered
            ' closing date of the DATA_FL = 1 work customers are removed before they are rebuilt.
            sql.AppendLine(" SEQSK_CD IN ")
            sql.AppendLine("   (SELECT SEQSK_CD FROM WLU10_SEIQ_SIME_2 ")
            sql.AppendLine("    WHERE ")
            sql.AppendLine("     DATA_FL = 1 AND ")
            sql.AppendLine("     TANID = '" & FK01.gstrTanmatu & "' AND ")
            sql.AppendLine("     KAISYA_CD = '" & FK01.gstrKaiCd & "') AND ")
            sql.AppendLine("     SIME_YMD = '" & Com06.Com06_DDto99(Me.txtSimeYmd.Text) & "' AND ")
            sql.AppendLine(" DATA_NO = 0 AND ")
            sql.AppendLine("     KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            Dim ErrKbn As Com01Def.Com01Err

            ErrKbn = FK01.gcnnMain.RunSql(sql.ToString, lngRecCnt)
            If ErrKbn <> 0 Then
                ' Inv returns 15 at once with PO_ErrMsg still empty, bypassing -255. Every other
                ' error sets a message and returns -255.
                If ErrKbn = Com01Def.Com01Err.Inv Then

                    Return 15

                Else
                    PO_ErrMsg = "回収予定データ削除に失敗しました。"
                    Exit Function
                End If
            End If

            '請求先ごとの請求金額・請求残高を取得する
            sql.Length = 0
            ' Each inner branch yields per billing customer one amount, with the other amount as
            ' 0. The outer query sums the two branches into one row per customer, sorted by code.
            ' For example, sales of 100000 plus 10000 bulk tax give GOUKEI_KIN 110000. An opening
            ' balance of 50000 plus 30000 of later bills gives SEIQ_ZAN 80000, and the result is
            ' one row with (110000, 80000).
            sql.AppendLine("SELECT ")

            'SELECT句生成
            sql.AppendLine("A.SEQSK_CD, ")
            sql.AppendLine("SUM(A.GOUKEI_KIN) AS GOUKEI_KIN, ")
            sql.AppendLine("SUM(A.SEIQ_ZAN) AS SEIQ_ZAN ")

            'FROM句生成
            sql.AppendLine("FROM ")
            sql.AppendLine(" ( ")
            '売上伝票から請求金額を集計
            sql.AppendLine("SELECT  ")
            ' The sales amount is ZEIOFF plus IKKATUZEI of each body line. IsNull turns an empty
            ' sum into 0.
            sql.AppendLine(" WK10_1.SEQSK_CD, IsNull(SUM((UB.ZEIOFF + UB.IKKATUZEI)),0) AS GOUKEI_KIN ")
            sql.AppendLine(" , 0 AS SEIQ_ZAN ")
            sql.AppendLine("FROM  ")
            sql.AppendLine(" WLU10_SEIQ_SIME_2 AS WK10_1 ")
            sql.AppendLine(" LEFT JOIN D11_URI_HD AS UH ON ")
            sql.AppendLine(" UH.SEQSK_CD = WK10_1.SEQSK_CD AND ")
            sql.AppendLine(" UH.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN D12_URI_BD AS UB ON ")
            sql.AppendLine(" UB.DATA_NO = UH.DATA_NO AND ")
            sql.AppendLine(" UB.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine("WHERE ")
            ' The WHERE tests UH's columns, so a work customer without a matching header drops out
            ' of this branch despite the LEFT JOIN. Only credit, posted headers of the SIMEBI type
            ' dated on the entered closing date count.
            sql.AppendLine(" UH.SIME_YMD = '" & Com06.Com06_DDto99(Me.txtSimeYmd.Text) & "' AND ")
            sql.AppendLine(" UH.GENKAKE_FL = " & FKDef.genmGenKakeFl.Kake & " AND ")
            sql.AppendLine(" UH.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND ")
            sql.AppendLine(" UH.SIME_TYPE = " & FKDef.genmSimeType.SIMEBI & " AND ")
            sql.AppendLine(" WK10_1.DATA_FL = 1 AND ")
            sql.AppendLine(" WK10_1.TANID = '" & FK01.gstrTanmatu & "' AND ")
            sql.AppendLine(" WK10_1.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine("GROUP BY WK10_1.SEQSK_CD ")


            'R12_SEIQからの請求残高分を合算
            sql.AppendLine("UNION ALL ")
            sql.AppendLine("SELECT  ")
            sql.AppendLine(" WK10_1.SEQSK_CD, ")
            sql.AppendLine(" 0 AS GOUKEI_KIN, ")
            ' The balance is the opening amount plus the bills after the opening date up to and
            ' including the closing date. With no M63 row the R12 join matches nothing, and the
            ' result is 0.
            sql.AppendLine("  (IsNull(M63.ST_SEZN_KIN, 0) + SUM(IsNull(R12.ZEIOFF + R12.ZEI, 0)) ) AS SEIQ_ZAN ")
            sql.AppendLine("FROM ")
            sql.AppendLine(" WLU10_SEIQ_SIME_2 AS WK10_1 ")
            sql.AppendLine(" LEFT JOIN M63_SEQSK_ZAN AS M63 ON")
            sql.AppendLine("  M63.SEQSK_CD = WK10_1.SEQSK_CD AND M63.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN R12_SEIQ AS R12 ON ")
            sql.AppendLine("  R12.SEQSK_CD = M63.SEQSK_CD AND ")
            sql.AppendLine("  R12.SEIQ_YMD > M63.ST_SEZN_YMD AND ")
            sql.AppendLine("  R12.SEIQ_YMD <= '" & Com06.Com06_DDto99(Me.txtSimeYmd.Text) & "' AND ")
            sql.AppendLine("  R12.KEIJO_FL = 1 AND ")
            sql.AppendLine("  R12.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" WHERE ")
            sql.AppendLine("  WK10_1.DATA_FL = 1 AND ")
            sql.AppendLine("  WK10_1.TANID = '" & FK01.gstrTanmatu & "' AND ")
            sql.AppendLine("  WK10_1.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            ' ST_SEZN_KIN is grouped so that it is added once per group, not once per joined R12
            ' row.
            sql.AppendLine(" GROUP BY WK10_1.SEQSK_CD,M63.ST_SEZN_KIN ")


            sql.AppendLine(") AS A ")

            'Group By & Order By句生成
            sql.AppendLine("GROUP BY SEQSK_CD  ")
            sql.AppendLine("ORDER BY SEQSK_CD  ")

            ds = New DataSet

            cErr = FK01.gcnnMain.ExecuteAdapter(sql.ToString, ds, "")
            If cErr <> 0 Then
                ' As with the delete, Inv returns 15 with no message.
                If cErr = Com01Def.Com01Err.Inv Then
                    Return 15

                Else
                    PO_ErrMsg = "請求締切ワークの読み込みに失敗しました"
                    Exit Function
                End If
            End If

            Call m_frmSyori.ShowProgress(WTUKI_KURIAGE, 0, m_SelLst.Count)

            ' With no rows, nothing is inserted and the method returns 0, keeping the delete done
            ' above.
            If ds.Tables(0).Rows.Count <> 0 Then
                For i As Integer = 0 To m_SelLst.Count - 1

                    'ワークに選択された締日の請求先がない場合もあるので
                    '取得したDSより１件づつ取得しながら回収予定データを作成する
                    Dim drSimeData As DataRow() = ds.Tables(0).Select("SEQSK_CD = '" & m_SelLst(i).SEQSK_CD & "'")

                    'データの有無
                    If drSimeData.Length > 0 Then

                        ' The closing-date check gets the screen date, the SIMEBI type and the
                        ' customer's SimeYmdChkArgs. On success strKbn carries the collection
                        ' method code used below.
                        wkSimeYmd = Me.txtSimeYmd.Text

                        intRtn = FK01.FK01_CheckSimeYmd(wkSimeYmd, FKDef.genmSimeType.SIMEBI, m_SelLst(i).SimeYmdChkArgs, strKbn, "", PO_ErrMsg)

                        ' -100 gets a message naming the billing customer. Other nonzero codes
                        ' exit with whatever message the check set.
                        If intRtn = -100 Then
                            PO_ErrMsg = "得意先マスタの締日と売上伝票の請求締日が一致しないものがあります。" & vbCrLf & "（請求先コード[" & m_SelLst(i).SEQSK_CD.Trim & "]）" & vbCrLf & vbCrLf & _
                                    "一旦、この画面を終了し、[メニュー]→[売上入力]で" & vbCrLf & "売上入力画面を開き、上記請求先の売上伝票の請求締日を" & vbCrLf & _
                                    "得意先マスタの締日と一致するよう修正して下さい。"
                            Exit Function

                        ElseIf intRtn <> 0 Then
                            Exit Function

                        Else
                            ' A zero result with a blank strKbn means no collection method is set
                            ' for this closing day, and this is treated as an error.
                            If strKbn.Trim = "" Then
                                PO_ErrMsg = "この締日に対応する回収方法が設定されていないため、" & vbCrLf & "回収予定データを作成できません。" & vbCrLf & "（請求先コード[" & m_SelLst(i).SEQSK_CD.Trim & "]）" & vbCrLf & vbCrLf & _
                                        "一旦、この画面を終了し、[メニュー]→[得意先登録]で" & vbCrLf & "得意先登録画面を開き、締日に対応する回収方法が" & vbCrLf & _
                                        "全て設定されているか確認して下さい。"
                                Exit Function
                            End If

                        End If

                        ' The collection method is looked up from strKbn and the billed amount. 15
                        ' gets a message with the code and amount, for example 110000, meaning no
                        ' registered range covers that amount. Other codes keep the lookup's
                        ' message.
                        intRtn = m_clsKaisyu.GetOneKaisyu(strKbn, CDec(drSimeData(0)("GOUKEI_KIN")), wkKaisyu, PO_ErrMsg)
                        If intRtn <> 0 Then
                            If intRtn = 15 Then
                                PO_ErrMsg = "回収・支払方法マスタのデータが不足しているため、" & vbCrLf & "回収予定データを作成できません。" & vbCrLf & "（回収方法コード[" & strKbn & "]　対象金額[" & CStr(CDec(drSimeData(0)("GOUKEI_KIN"))) & "]）" & vbCrLf & vbCrLf & _
                                             "一旦、この画面を終了し、[メニュー]→[回収・支払方法登録]で" & vbCrLf & "回収・支払方法登録画面を開き、この回収方法コードでこの対象金額が" & vbCrLf & "範囲内になるデータが登録されているか確認して下さい。"
                            End If
                            Exit Function
                        End If

                        'データ更新処理(回収予定データ作成)　処理ループ内で実行して１件ずつコミットする
                        intRtn = m_clsUri.InsertKaisyuYoteiDataToDB(FK01.gstrKaiCd, m_SelLst(i).SEQSK_CD, Me.txtSimeYmd.Text, CDec(drSimeData(0)("GOUKEI_KIN")), wkKaisyu, PI_MntYmd, False, PO_ErrMsg, 0, CDec(drSimeData(0)("SEIQ_ZAN")))
                        If intRtn <> 0 Then Exit Function

                    End If

                    ' Progress counts every selected billing customer, including those skipped for
                    ' having no row.
                    Call m_frmSyori.CountUp(WTUKI_KURIAGE)
                    Application.DoEvents()
                    If m_frmSyori.CancelClicked = True Then
                        PO_ErrMsg = "処理を中止しました"
                        Exit Function
                    End If

                Next
            End If

            Insert_R13_KAISYU_YOTEI = 0

        Catch ex As Exception
            Dim objStackTrace As StackTrace = New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + objStackFrame.GetMethod().ReflectedType.ToString() + vbCrLf + objStackFrame.GetMethod().Name
        End Try

    End Function


#End Region

#Region "消費税明細行構造体作成"

    ''' <summary>
    ''' 消費税明細行を持つ売上伝票構造体を作成する
    ''' </summary>
    ''' <param name="PI_SelData">選択請求先情報</param>
    ''' <param name="PI_ToktkCd">得意先コード</param>
    ''' <param name="PI_GenbaCd">現場コード</param>
    ''' <param name="PI_dr">消費税集計データ</param>
    ''' <param name="PO_OneHd">売上伝票構造体(OUT)</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:OK 0以外:エラー</returns>
    ''' <remarks></remarks>
    Private Function MakeUriStruct(ByVal PI_SelData As typSeqsk _
                                , ByVal PI_ToktkCd As String _
                                , ByVal PI_GenbaCd As String _
                                , ByVal PI_dr As DataRow() _
                                , ByRef PO_OneHd As CLS_D11_Uri.gtypUriHd _
                                , ByRef PO_ErrMsg As String) As Integer

        Dim TblBd As CLS_D11_Uri.gtypUriBd = New CLS_D11_Uri.gtypUriBd

        ' -255 is returned unless the whole header and every body line are built.
        MakeUriStruct = -255

        Try

            PO_ErrMsg = ""

            '初期化
            PO_OneHd.Initialize()

            'ヘッダレコード
            PO_OneHd.KAISYA_CD = FK01.gstrKaiCd                 '会社コード
            ' The header is filled field by field after Initialize. DEN_YMD is set before the two
            ' FK01 helpers, which derive the settlement date and the monthly closing date from it.
            PO_OneHd.DATA_NO = 0                                'データ番号
            PO_OneHd.DEN_YMD = Me.txtSimeYmd.Text               '売上年月日
            FK01.FK01_CalcKessanYmd(PO_OneHd.DEN_YMD, PO_OneHd.SETL_YMD)    '決算日作成
            FK01.FK01_CalcMonSimYmd(PO_OneHd.DEN_YMD, PO_OneHd.MON_SIMYMD)  '月締年月日
            ' This DEN_NO is what UpdateIkkatuZeiDenpyo_Ikkatu searches for, so a rerun deletes
            ' this slip before writing a new one.
            PO_OneHd.DEN_NO = 999999999                         '伝票NO
            PO_OneHd.SEQSK_CD = PI_SelData.SEQSK_CD             '請求先コード

            '得意先(空白の場合SeqskCdと同じ)
            If PI_ToktkCd.Trim = "" Then
                ' A blank customer code makes the billing customer stand as the customer, with its
                ' names, and leaves the site blank.
                PO_OneHd.TOKSK_CD = PI_SelData.SEQSK_CD
                PO_OneHd.TOKSK_NM1 = PI_SelData.SEQSK_NM1
                PO_OneHd.TOKSK_NM2 = PI_SelData.SEQSK_NM2
                PO_OneHd.GENBA_CD = ""
                PO_OneHd.GENBA_NM1 = ""
                PO_OneHd.GENBA_NM2 = ""
            Else
                PO_OneHd.TOKSK_CD = PI_ToktkCd.Trim
                ' The names are read from FK02.gusrFK02_Toksk after the search. The search's own
                ' result is not checked.
                Call FK02.FK02_Search_Toksk(PI_ToktkCd.Trim(), False, FK02.FK02Siyokbn.SiyoAll, "")
                PO_OneHd.TOKSK_NM1 = FK02.gusrFK02_Toksk.TOKSK_NM1
                PO_OneHd.TOKSK_NM2 = FK02.gusrFK02_Toksk.TOKSK_NM2
                '現場(空白の場合は空白)
                If PI_GenbaCd.Trim = "" Then
                    PO_OneHd.GENBA_CD = ""
                    PO_OneHd.GENBA_NM1 = ""
                    PO_OneHd.GENBA_NM2 = ""
                Else
                    PO_OneHd.GENBA_CD = PI_GenbaCd.Trim
                    ' Site names are read the same way, from FK02.gusrFK02_Genba, after the search
                    ' by customer and site code.
                    FK02.FK02_Search_Genba(PI_ToktkCd.Trim, PI_GenbaCd.Trim, False, FK02.FK02Siyokbn.SiyoAll)
                    PO_OneHd.GENBA_NM1 = FK02.gusrFK02_Genba.GENBA_NM1
                    PO_OneHd.GENBA_NM2 = FK02.gusrFK02_Genba.GENBA_NM2
                End If
            End If

            PO_OneHd.GENKAKE_FL = FKDef.genmGenKakeFl.Kake          '現掛区分(売掛)
            PO_OneHd.TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto     '消費税処理区分(請求書計算-外税)

            PO_OneHd.TAN_CD = PI_SelData.EIG_TNT_CD             '営業担当者コード

            '部課コード(請求先マスタ)
            PO_OneHd.BUKA_CD = PI_SelData.M29_BUKA_CD
            '事業コード(請求先マスタ)
            PO_OneHd.JIGYOU_CD = PI_SelData.M28_JIGYOU_CD
            '締め年月日<-請求データを作成した締日を設定する
            PO_OneHd.SIME_YMD = Com06.Com06_DDto99(Me.txtSimeYmd.Text)
            PO_OneHd.SIME_YMD_INIT = PO_OneHd.SIME_YMD         ' 締め年月日(初期)を一致させる。
            ' Posted and credit match two of the filters that Insert_R13_KAISYA_YOTEI uses when it
            ' totals sales.
            PO_OneHd.KEIJO_FL = FKDef.genmKeijoFl.Sumi                      '計上済で登録
            PO_OneHd.TEKI_NM = C_IKKATUZEI_TEKI_NM                          '摘要
            PO_OneHd.CHECK_FL = 1
            PO_OneHd.DEN_FL = 1

            PO_OneHd.INPMAN = FK01.gstrInpMan
            PO_OneHd.KousinSiji = CLS_D11_Uri.enmKouSiji.Add

            Dim MEI_SEQ As Integer = 1
            ' MEI_SEQ starts at 1, and LINE_NO starts at FK01.gunyTAX_LAST_LINE_NO. Both rise by
            ' one per row, so two rows with a base of N get lines N and N+1 with sequences 1 and
            ' 2.
            Dim TAX_LINE_NO As Integer = FK01.gunyTAX_LAST_LINE_NO
            For i As Integer = 0 To PI_dr.Length - 1
                TblBd.Initialize()

                TblBd.MEI_SEQ = MEI_SEQ
                MEI_SEQ += 1

                TblBd.LINE_NO = TAX_LINE_NO
                TAX_LINE_NO += 1
                TblBd.DENKU_CD = "991"
                TblBd.HIN_CD = FK01.gunyZEI_CD                  '品コード<-消費税コード
                TblBd.HIN_NM1 = C_URI_DENPYOUZEI_HINMEI         '品名１
                TblBd.HIN_SYU_CD = m_sHinSyuCd_Zei              '品種コード
                TblBd.KAZEI_CD = CStr(PI_dr(i).Item("KAZEI_CD"))    '課税区分

                TblBd.ZEIRIT = CInt(PI_dr(i).Item("ZEIRIT"))    '税率
                ' HASU_ZEI is stored as ZEI and IKKATUZEI as IKKATUZEI, one body line per tax code
                ' and rate group.
                TblBd.ZEI = CDec(PI_dr(i).Item("HASU_ZEI"))      '外税/内税額
                TblBd.IKKATUZEI = CDec(PI_dr(i).Item("IKKATUZEI")) '一括消費税

                TblBd.INPMAN = FK01.gstrInpMan
                TblBd.CNTER = -1
                TblBd.KousinSiji = CLS_D11_Uri.enmKouSiji.Add

                PO_OneHd.Bd.Add(TblBd)
            Next

            MakeUriStruct = 0
        Catch ex As Exception
            Dim objStackTrace As StackTrace = New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + objStackFrame.GetMethod().ReflectedType.ToString() + vbCrLf + objStackFrame.GetMethod().Name
        End Try

    End Function

#End Region

#Region "請求金額明細テーブルのレコード削除"

    ''' <summary>
    ''' 請求金額明細テーブルの会社コード、事業コードのデータを削除する
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_JigyouCd">事業コード</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ(OUT)</param>
    ''' <returns>0:OK</returns>
    ''' <remarks></remarks>
    Private Function Delete_LU10_SEIQ(ByVal PI_KaisyaCd As String, ByVal PI_JigyouCd As String, _
                              ByRef PO_ErrMsg As String) As Integer

        Dim sql As String       'sql

        Delete_LU10_SEIQ = -255

        Try

            '関数実行処理
            PO_ErrMsg = ""

            'Command生成
            sql = ""
            ' A blank business code leaves out the JIGYOU_CD test, so every LU10_SEIQ row of the
            ' company is deleted. A non-blank code limits the delete to that business.
            sql += "DELETE FROM LU10_SEIQ "
            sql += "WHERE "
            '特定事業のみを対象とする
            If PI_JigyouCd.Trim <> "" Then
                sql += " JIGYOU_CD = '" & PI_JigyouCd & "'" & " AND "
            End If
            sql += " KAISYA_CD = '" & PI_KaisyaCd & "' "

            Dim ErrKbn As Com01Def.Com01Err
            Dim lngRecCnt As Integer = 0

            ErrKbn = FK01.gcnnMain.RunSql(sql, lngRecCnt)
            If ErrKbn <> 0 Then
                ' A lock conflict gets its own message. Every failure returns -255.
                If ErrKbn = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他の処理で処理中のため、更新処理ができませんでした。" & vbCrLf & "(請求締切ワーク)"
                    Exit Function
                Else
                    PO_ErrMsg = "請求締切ワークの更新に失敗しました。" & vbCrLf & "(請求締切ワーク)"
                    Exit Function
                End If
            End If

            Delete_LU10_SEIQ = 0

        Catch ex As Exception
            Dim objStackTrace As StackTrace = New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + objStackFrame.GetMethod().ReflectedType.ToString() + vbCrLf + objStackFrame.GetMethod().Name
        End Try

    End Function

#End Region

#Region "一括消費税用LU10_SEIQ登録"

    ''' <summary>
    ''' LU10_SeiqにWLU10_SeiqSimeのデータを登録する(一括消費税用)
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:OK 0以外:エラー</returns>
    ''' <remarks></remarks>
    Private Function Insert_LU10_SEIQ_Ikkatu(ByVal PI_JigyouCd As String, _
                                                              ByVal PI_MntYmd As String, _
                                                              ByRef PO_ErrMsg As String) As Integer

        Dim sql As String       'sql

        Insert_LU10_SEIQ_Ikkatu = -255

        Try

            '関数実行処理
            PO_ErrMsg = ""

            'Command生成
            sql = ""
            ' The delete covers every work customer of this terminal, whatever their DATA_FL. The
            ' insert below adds back only DATA_FL = 1 customers, so a customer with only other
            ' DATA_FL rows loses its row and gets none.
            sql += "DELETE FROM LU10_SEIQ "
            sql += "WHERE "
            sql += " SEQSK_CD IN ( "
            sql += "  SELECT SEQSK_CD FROM WLU10_SEIQ_SIME_2 AS WK  "
            sql += "  WHERE "
            sql += "   WK.TANID = '" & FK01.gstrTanmatu & "' AND "
            sql += "   WK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ) "
            sql += " AND KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            Dim ErrKbn As Com01Def.Com01Err
            Dim lngRecCnt As Integer = 0

            ErrKbn = FK01.gcnnMain.RunSql(sql, lngRecCnt)

            'ERROR
            If ErrKbn < 0 Then
                PO_ErrMsg = "LU10_SEIQから既存レコードの削除に失敗しました"
                Exit Function
            End If

            'SQLの生成
            sql = ""
            sql += "INSERT INTO LU10_SEIQ ("
            sql += " KAISYA_CD, "
            sql += " SEQSK_CD, "
            sql += " JIGYOU_CD, "
            sql += " EIG_TNT_CD, "
            sql += " TOKSK_BNR_CD, "
            sql += " TRK_YMD, "
            sql += " MNT_YMD, "
            sql += " INPMAN "
            sql += ") "
            sql += "SELECT "
            ' The company, the work customer and three columns from M32_TOKSK are inserted,
            ' matched on TOKSK_CD = SEQSK_CD. The maintenance date fills both TRK_YMD and MNT_YMD.
            ' Because the join is INNER, a customer missing from M32_TOKSK gets no row.
            sql += " '" & FK01.gstrKaiCd & "', "
            sql += " WK.SEQSK_CD, "
            sql += " M32.JIGYOU_CD, "
            sql += " M32.EIG_TNT_CD, "
            sql += " M32.TOKSK_BNR_CD, "
            sql += " '" & PI_MntYmd & "', "
            sql += " '" & PI_MntYmd & "', "
            sql += " '" & FK01.gstrInpMan & "' "
            sql += " FROM "
            sql += " WLU10_SEIQ_SIME_2 AS WK  "
            sql += " INNER JOIN M32_TOKSK AS M32 ON  "
            sql += " M32.TOKSK_CD = WK.SEQSK_CD AND "
            sql += " M32.KAISYA_CD = '" & FK01.gstrKaiCd & "'"
            sql += "WHERE "
            sql += " WK.DATA_FL = 1 AND "
            sql += " WK.TANID = '" & FK01.gstrTanmatu & "' AND "
            sql += " WK.KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            lngRecCnt = 0
            ErrKbn = FK01.gcnnMain.RunSql(sql, lngRecCnt)
            If ErrKbn <> 0 Then
                ' A duplicate key, a lock conflict and any other error each get their own message.
                ' All of them return -255.
                If ErrKbn = Com01Def.Com01Err.PrKeyErr Then
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf & "(請求締切ワーク)"
                    Exit Function
                ElseIf ErrKbn = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" & vbCrLf & "(請求締切ワーク)"
                    Exit Function
                Else
                    PO_ErrMsg = "請求締切ワークの追加に失敗しました。" & vbCrLf & "(請求締切ワーク)"
                    Exit Function
                End If
            End If

            Insert_LU10_SEIQ_Ikkatu = 0

        Catch ex As Exception
            Dim objStackTrace As StackTrace = New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + objStackFrame.GetMethod().ReflectedType.ToString() + vbCrLf + objStackFrame.GetMethod().Name
        End Try

    End Function

#End Region

End Class
