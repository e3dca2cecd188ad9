' Builds and saves imported order slips, and bulk-deletes slips that were imported earlier. On the
' import side, a text-only body line is filled from an import row and slip tax is recalculated
' through the shared order object. The prepared header list is then written slip by slip under a
' progress form that the user can cancel, and two calculators derive cost and amount from
' quantity, price, months, days and guaranteed days for each slip type and item kind. On the
' delete side, a query built from the shared search conditions first looks for shipped slips and
' the user decides whether to go on. All matching slips are then deleted in one transaction, which
' is committed only when every slip succeeds.
Imports System.Text
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Partial Module MDL_C22_003
#Region "受注データインポート"

    ''' <summary>
    ''' JyuBdStructに取込伝票データのテキストを設定する
    ''' </summary>
    ''' <param name="PO_ImpData">   O:取込データ</param>
    ''' <param name="PO_HdStruct">  O:受注ヘッダー</param>
    ''' <param name="PO_BdStruct">  O:受注ボディー</param>
    ''' <param name="PI_BodySeq">   I:受注ボディーMax</param>
    ''' <param name="PO_ErrMsg">    O:エラーメッセージ格納先</param>
    ''' <returns>  0:正常終了
    '''           負数:エラー</returns>
    ''' <remarks> </remarks>
    Private Function SetJyuBdStructForAdd_Tekiyou(ByRef PO_ImpData As DataRow, _
                              ByRef PO_HdStruct As CLS_D06_Jyu.gtypJyuHd, _
                              ByRef PO_BdStruct As CLS_D06_Jyu.gtypJyuBd, _
                              ByVal PI_BodySeq As Integer, _
                              ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "SetJyuBdStructForAdd_Tekiyou"

        ' The result stays -255 unless every assignment below completes. Any exception leaves the
        ' caller with -255 and the text built in the Catch.
        SetJyuBdStructForAdd_Tekiyou = -255
        Try
            PO_ErrMsg = ""

            '受注ボディーにデフォルト値設定
            PO_BdStruct.Initialize()
            ' Builds a line that carries only the item name, remark and check mark from the import
            ' row. Item code, warehouse, quantity, price, amount, tax and cost are blanked or
            ' zeroed, so the line holds no quantity or money.
            PO_BdStruct.DelChk = False      '削除チェックはFalseで新規登録
            ' PI_BodySeq is used both as the detail sequence and as the line number, so on lines
            ' made here the two values always match.
            PO_BdStruct.JMEI_SEQ = PI_BodySeq '受注明細連番
            PO_BdStruct.LINE_NO = PI_BodySeq '行番号(入力順)
            ' DENKU_CD and BIKOU are trimmed, but HIN_NM1 is copied as it is, keeping any spaces
            ' from the import row.
            PO_BdStruct.DENKU_CD = PO_ImpData.Item("DENKU_CD").ToString.Trim '伝区 :可変マスタ19
            PO_BdStruct.SYUKKA_FL = genmSyukkaFl.Mi '出荷CHECKFL　注)この段階で「-」非対象
            '商品コード:
            PO_BdStruct.HIN_CD = ""
            '倉庫コード:
            PO_BdStruct.SOUKO_CD = ""
            '品名
            PO_BdStruct.HIN_NM1 = PO_ImpData.Item("HIN_NM1").ToString
            PO_BdStruct.KIKAKU = "" '規格
            PO_BdStruct.SUR = 0     '数量
            PO_BdStruct.TANI_NM = "" '単位名
            PO_BdStruct.HIN_SYU_CD = "" '品種コード
            PO_BdStruct.HIN_SYU_BNR = genmHinSyuBnr.Hanbai '品種分析CDは「0:販売」に設定
            PO_BdStruct.HENK_YMD = "" '返却予定日
            PO_BdStruct.HAIT_KBN = "" 'ハイコードCD
            PO_BdStruct.TUKISU = 0  '月数
            PO_BdStruct.NISSU = 0   '日数
            PO_BdStruct.HOSYO_NISSU = 0 '保証日数
            PO_BdStruct.IDLE_VALID_FL = genmIdleValidKbn.InValid '遊休在庫割当てON/OFFフラグ 0:無効
            PO_BdStruct.TANKA = 0   '単価
            PO_BdStruct.KIN = 0     '金額
            PO_BdStruct.SIRSK_CD = "" '仕入先ｺｰﾄﾞ
            ' The CHECK_MK conversion that follows uses CInt, so a DBNull or non-numeric value
            ' throws and the function returns -255 through the Catch.
            PO_BdStruct.BIKOU = PO_ImpData.Item("BIKOU").ToString.Trim '備考

            'チェックマーク
            PO_BdStruct.CHECK_MK = CInt(PO_ImpData.Item("CHECK_MK"))

            PO_BdStruct.KAZEI_CD = "" '課税区分
            PO_BdStruct.ZEIRIT = 0  '税率
            PO_BdStruct.ZEIOFF = 0  '非課税外税金額
            PO_BdStruct.ZEI = 0     '税金額
            PO_BdStruct.IKKATUZEI = 0 '一括計算税金額
            PO_BdStruct.GENTANKA = 0 '原単価
            PO_BdStruct.GENKA = 0   '原価
            ' The operator is taken from the global login value, not from the import row.
            PO_BdStruct.INPMAN = gstrInpMan '入力者:ログインIDを設定
            '更新指示(新規追加)
            PO_BdStruct.KousinSiji = CLS_D06_Jyu.enmKouSiji.Add

            ' Success is set only after KousinSiji has been set to Add, so a line returned with 0
            ' is always marked for insertion.
            SetJyuBdStructForAdd_Tekiyou = 0


        Catch ex As Exception
            ' Frame 0 of a StackTrace created here is this method. The message therefore holds the
            ' exception text, a blank line, the declaring type and the method name.
            Dim stackTrace As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stackTrace.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & stackTrace.GetFrame(0).GetMethod().Name
        End Try

    End Function
    ''' <summary>
    ''' 受注ヘッダー、ボディーの必要項目更新(登録処理の前処理)
    ''' </summary>
    ''' <param name="PO_HdStruct">  更新した受注ヘッダー</param>
    ''' <param name="PI_Toksk">     取引先情報</param>
    ''' <param name="PI_MaxBodySeq">ボディー最大行数</param>
    ''' <param name="PO_ErrMsg">    [OUT]エラーメッセージ</param>
    ''' <returns>  0:正常終了
    '''           負数:エラー</returns>
    ''' <remarks></remarks>
    Private Function UpdateJyuStruct(ByRef PO_HdStruct As CLS_D06_Jyu.gtypJyuHd, _
                                     ByVal PI_Toksk As CLS_M32_Toksk.gtypToksk, _
                                     ByVal PI_MaxBodySeq As Integer, _
                                     ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "UpdateJyuStruct"

        ' Returns 0 only when the slip tax recalculation below reports 0.
        UpdateJyuStruct = -255
        Try
            PO_ErrMsg = ""

            ' Works on the shared order object held in MDL_C22_001, so the recalculation uses
            ' whatever state that instance already carries.
            Dim clsJyu As CLS_D06_Jyu = MDL_C22_001.g_clsJyu

            Dim tmpTaxProcFl As genmTaxProcFl
            Dim tmpTaxHsuFl As genmTaxHsuFl
            Dim tmpGenKakeFl As genmGenKakeFl
            ' Passed as False into the recalculation, together with the three header flags below.
            Dim tmpDummy_genKbn2 As Boolean = False


            ' The tax calculation flag, the tax rounding flag and the cash or credit flag are read
            ' from the header itself. The recalculation therefore follows each slip's own
            ' settings.
            tmpTaxProcFl = PO_HdStruct.TAX_PROC_FL '伝票行-税計算フラグ

            tmpTaxHsuFl = PO_HdStruct.M32_TAX_HSU_FL '伝票行-税端数処理区分
            tmpGenKakeFl = PO_HdStruct.GENKAKE_FL '伝票行-現掛区分

            '伝票合計チェック区分によって伝票金額の再計算
            If clsJyu.SetBdList_DenpyoZei(tmpTaxProcFl, _
                                    tmpTaxHsuFl, _
                                    tmpGenKakeFl, _
                                    tmpDummy_genKbn2, _
                                    Nothing, _
                                      PO_HdStruct, _
                                      Nothing, _
                                      PO_ErrMsg) <> 0 Then
                ' The result stays -255. PO_ErrMsg was handed to SetBdList_DenpyoZei, so whatever
                ' text that call left there reaches the caller.
                Exit Function
            End If

            UpdateJyuStruct = 0

        Catch ex As Exception
            Dim stackTrace As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stackTrace.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & stackTrace.GetFrame(0).GetMethod().Name
        End Try

    End Function


    ''' <summary>
    ''' 受注データのDB登録処理
    ''' </summary>
    ''' <param name="PI_frmSyori">      I: 処理中フォ－ム</param>
    ''' <param name="PO_ErrMsg">        O: エラーメッセージ</param>
    ''' <param name="PO_SaiWrnMsg">     O: 最終警告メッセージ
    '''                                                ※「印刷して更新」「印刷して完了」で印刷エラーが発生した時のみセット</param>
    ''' <returns>  0:OK
    '''          100:中断指示
    '''        負数:エラー </returns>
    ''' <remarks>  </remarks>
    Private Function InsertJyuDataFromList(ByRef PI_frmSyori As FRM_COM09_001, _
                                           ByRef PO_ErrMsg As String, _
                                           ByRef PO_SaiWrnMsg As String) As Integer
        Const THIS_METHOD_NAME As String = "InsertJyuDataFromList"
        InsertJyuDataFromList = -255

        Try
            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""
            Dim ret As Integer
            ' A single server timestamp is taken below and passed to every InsertOneDenpyo call,
            ' so all slips written in one run share it.
            Dim strCurrentDateTime As String '現在日時
            '(DB書込処理)
            '排他制御用の現在日時を取得する(更新中に他端末から更新しないため)
            strCurrentDateTime = gcnnMain.GetSvrTime(False)
            '対象件数分ループ
            PI_frmSyori.ShowProgress(2, 0, m_JyuHdLst.Count)
            For intCnt As Integer = 0 To m_JyuHdLst.Count - 1
                ' Both message strings are passed through, so the text the caller sees for a
                ' failed slip comes from InsertOneDenpyo.
                ret = g_clsJyu.InsertOneDenpyo(m_JyuHdLst(intCnt), strCurrentDateTime, False, PO_ErrMsg, PO_SaiWrnMsg)
                Select Case ret
                    Case 0
                        '正常終了ならば何もしない
                    Case -150, -100 '更新件数０件(対象データに更新があった)
                        InsertJyuDataFromList = ret '戻り値セット(警告メッセージはPO_ErrMsgセット済)
                        Exit Function
                    ' Any other nonzero code stops the loop at this slip, and the function returns
                    ' -255.
                    Case Else 'その他のエラー
                        'エラー設定は InsertOneDenpyo()内でセット済
                        Exit Function
                End Select
                ' Progress moves only after a successful insert. WriteCnt is increased only after
                ' the cancel check below, so it counts slips whose loop pass completed without a
                ' cancel.
                PI_frmSyori.ShowProgress(2, intCnt + 1, m_JyuHdLst.Count)
                ' DoEvents lets the progress form repaint and register a click on its cancel
                ' button before CancelClicked is read.
                System.Windows.Forms.Application.DoEvents()
                '処理中断が指示されているかをチェック
                If PI_frmSyori.CancelClicked = True Then
                    ' A cancel takes effect between slips. 100 tells the caller the run was
                    ' stopped by the user, not by an error.
                    InsertJyuDataFromList = 100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
                '登録件数カウントアップ
                m_SyoriCnt.WriteCnt += 1
            Next

            InsertJyuDataFromList = 0

        Catch ex As Exception
            Dim stackTrace As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stackTrace.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & stackTrace.GetFrame(0).GetMethod().Name
        End Try
    End Function


    '''<summary>
    '''  -原価算出
    ''' </summary>
    ''' <param name="PI_DenkuCd">       I: 伝票区分コード</param>
    ''' <param name="PI_HinSyuBnr">     I: 品種分析コード</param>
    ''' <param name="PI_Sur">           I: 数量</param>
    ''' <param name="PI_Gentanka">      I: 原単価</param>
    ''' <param name="PI_Tukisu">        I: 月数</param>
    ''' <param name="PI_Nissu">         I: 日数</param>
    ''' <param name="PI_NobeNissu">     I: 日数(日次を月次変換してないもの)
    '''                                            BK(No.42)</param>
    ''' <param name="PI_Hosyo_Nissu">   I: 保証日数</param>
    ''' <param name="PO_Genka">         O: 原価</param>
    ''' <param name="PO_ErrMsg">        O: エラーメッセージ</param>
    ''' <returns>  0:OK
    ''' 　       負数:エラー </returns>
    ''' <remarks></remarks>
    Private Function AutoCalc_Genka(ByVal PI_DenkuCd As String, _
                                    ByVal PI_HinSyuBnr As genmHinSyuBnr, _
                                    ByVal PI_Sur As Decimal, _
                                    ByVal PI_Gentanka As Decimal, _
                                    ByVal PI_Tukisu As Decimal, _
                                    ByVal PI_Nissu As Decimal, _
                                    ByVal PI_NobeNissu As Decimal, _
                                    ByVal PI_Hosyo_Nissu As Decimal, _
                                    ByRef PO_Genka As Decimal, _
                                    ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "AutoCalc_Genka"

        ' -255 is replaced by 0 only when the computed cost lies inside the allowed range.
        AutoCalc_Genka = -255

        Dim blnOverFLg As Boolean = False
        Dim decGenka As Decimal = 0


        Try
            PO_ErrMsg = ""

            ' Only slip types 410 and 420 compute a cost. For any other code decGenka stays 0,
            ' which is in range, so the function returns 0 with a zero cost.
            Select Case PI_DenkuCd

                Case "410", "420"

                    Select Case PI_HinSyuBnr

                        ' Guaranteed days act as a minimum. With quantity 2, cost price 100, 3
                        ' days and 5 guaranteed days the cost is 2×5×100=1000; with 7 days it is
                        ' 2×7×100=1400.
                        Case genmHinSyuBnr.Rent_Higime  'レンタル日極めのみ
                            '原価＝数量×日数×原単価
                            'デフォルト日数と計算用日数(入力日数)でそれぞれ計算方式を切り替える
                            If PI_Nissu < PI_Hosyo_Nissu Then
                                decGenka = COM07_RoundDecimal(PI_Sur * PI_Hosyo_Nissu * PI_Gentanka, 0, Com07_RoundKbn.UpDown, True)
                            Else
                                decGenka = COM07_RoundDecimal(PI_Sur * PI_Nissu * PI_Gentanka, 0, Com07_RoundKbn.UpDown, True)
                            End If

                        ' No guaranteed-day minimum applies here; the entered days are used as
                        ' they are.
                        Case genmHinSyuBnr.Rent_HigimeIkkatu '(レンタル日極一括のみ)
                            '原価＝数量×日数×原単価
                            decGenka = COM07_RoundDecimal(PI_Sur * PI_Nissu * PI_Gentanka, 0, Com07_RoundKbn.UpDown, True)

                        ' Monthly rental uses months only. For example, quantity 1 × 3 months ×
                        ' 2000 gives 6000.
                        Case genmHinSyuBnr.Rent_TukigimeOnly  'レンタル月極めのみ
                            '原価＝数量×月数×原単価
                            decGenka = COM07_RoundDecimal(PI_Sur * PI_Tukisu * PI_Gentanka, 0, Com07_RoundKbn.UpDown, True)

                        ' The guarantee test here uses PI_NobeNissu, not PI_Nissu. With cost price
                        ' 3000, quantity 1, 2 months, 10 days and 30 guaranteed days: if
                        ' PI_NobeNissu is 70, both modes give 6000+1000=7000; if it is 20, both
                        ' give 30×100=3000.
                        Case genmHinSyuBnr.Rent_TukigimeHiwariNew  'レンタル月極＋日割有
                            'グローバル変数 gunyHIWARI_TNK_HSU_HOUで計算方法を変える,(No14基本情報.docx 3.2.6 関連)
                            If gunyHIWARI_TNK_HSU_HOU = genmHiwariTnkHou.Hsu30 Then
                                '０：月額÷30日
                                Dim decTanka30Hiwari As Decimal = COM07_RoundDecimal(PI_Gentanka / 30, gKetaTANKA_SYOSU_DISP, Com07.Com07_RoundKbn.UpDown, False)
                                'デフォルト日数と計算用日数(入力日数)でそれぞれ計算方式を切り替える
                                If PI_NobeNissu < PI_Hosyo_Nissu Then
                                    decGenka = COM07_RoundDecimal(PI_Sur * PI_Hosyo_Nissu * decTanka30Hiwari, 0, Com07_RoundKbn.UpDown, True)
                                Else
                                    '（数量×月数×原単価＋数量×日数×１日当り単価
                                    decGenka = COM07_RoundDecimal(PI_Sur * PI_Tukisu * PI_Gentanka + PI_Sur * PI_Nissu * decTanka30Hiwari, 0, Com07_RoundKbn.UpDown, True)
                                End If
                            Else
                                '１：日割月/30日基準
                                'デフォルト日数と計算用日数(入力日数)でそれぞれ計算方式を切り替える
                                If PI_NobeNissu < PI_Hosyo_Nissu Then
                                    '（数量×保証日数×原単価/30)
                                    decGenka = COM07_RoundDecimal((PI_Sur * PI_Hosyo_Nissu * PI_Gentanka) / 30, 0, Com07_RoundKbn.UpDown, True)
                                Else
                                    '（数量×月数×原単価＋数量×日数×原単価/30)
                                    decGenka = COM07_RoundDecimal(PI_Sur * PI_Tukisu * PI_Gentanka + (PI_Sur * PI_Nissu * PI_Gentanka) / 30, 0, Com07_RoundKbn.UpDown, True)
                                End If
                            End If

                        ' Other item kinds on these slip types ignore months and days and use
                        ' quantity × cost price only.
                        Case Else

                            '原価＝数量×原単価
                            decGenka = COM07_RoundDecimal(PI_Sur * PI_Gentanka, 0, Com07_RoundKbn.UpDown, True)

                    End Select

            End Select

            ' The limits are ±99,999,999,999, that is 11 integer digits; anything outside them is
            ' treated like an arithmetic overflow.
            If decGenka >= -99999999999D And decGenka <= 99999999999D Then

                AutoCalc_Genka = 0

            Else

                blnOverFLg = True

            End If


        Catch ex As OverflowException

            ' A Decimal product too large for the type raises OverflowException, and it is handled
            ' the same way as an out-of-range result.
            blnOverFLg = True

        Catch ex As Exception

            ' Other exceptions return -255 with a diagnostic message, and PO_Genka still receives
            ' whatever decGenka held at that point.
            Dim stackTrace As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stackTrace.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & stackTrace.GetFrame(0).GetMethod().Name

        Finally

            ' Finally runs on every path, so PO_Genka is always assigned. On overflow it becomes
            ' 0, the message is replaced and the return stays -255.
            If blnOverFLg = True Then
                decGenka = 0
                PO_ErrMsg = "原価の自動計算でオーバーフローしました。数量、原単価を再入力して下さい。"
            End If
            PO_Genka = decGenka

        End Try

    End Function

    '''<summary>
    ''' -
    '''  金額算出
    ''' </summary>
    ''' <param name="PI_DenkuCd">       I: 伝票区分コード</param>
    ''' <param name="PI_HinSyuBnr">     I: 品種分析コード</param>
    ''' <param name="PI_Sur">           I: 数量</param>
    ''' <param name="PI_Tanka">         I: 単価</param>
    ''' <param name="PI_Tukisu">        I: 月数</param>
    ''' <param name="PI_Nissu">         I: 日数</param>
    ''' <param name="PI_NobeNissu">     I: 日数(日次を月次変換してないもの)
    '''                                            BK(No.42)</param>
    ''' <param name="PI_Hosyo_Nissu">   I: 保証日数</param>
    ''' <param name="PI_KngHsuFl">      I: 金額端数フラグ</param>
    ''' <param name="PO_Kin">           O: 金額</param>
    ''' <param name="PO_ErrMsg">        O: エラーメッセージ</param>
    ''' <returns>  0:OK
    '''          負数:エラー </returns>
    ''' <remarks> </remarks>
    Private Function AutoCalc_Kin_Jyu(ByVal PI_DenkuCd As String, _
                                      ByVal PI_HinSyuBnr As genmHinSyuBnr, _
                                      ByVal PI_Sur As Decimal, _
                                      ByVal PI_Tanka As Decimal, _
                                      ByVal PI_Tukisu As Decimal, _
                                      ByVal PI_Nissu As Decimal, _
                                      ByVal PI_NobeNissu As Decimal, _
                                      ByVal PI_Hosyo_Nissu As Decimal, _
                                      ByVal PI_KngHsuFl As genmKngHsuFl, _
                                      ByRef PO_Kin As Decimal, _
                                      ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "AutoCalc_Kin_Jyu"

        ' Mirrors the cost calculation, but rounds with the caller's amount rounding flag and also
        ' handles slip types 412/422 and 413/423.
        AutoCalc_Kin_Jyu = -255

        Dim blnOverFLg As Boolean = False
        Dim decKin As Decimal = 0


        Try

            PO_ErrMsg = ""

            ' Slip codes outside 410, 420, 412, 422, 413 and 423 leave decKin at 0, which passes
            ' the range check and returns 0.
            Select Case PI_DenkuCd

                Case "410", "420"

                    Select Case PI_HinSyuBnr

                        Case genmHinSyuBnr.Rent_Higime  'レンタル日極めのみ
                            '金額＝数量×日数×単価
                            'デフォルト日数と計算用日数(入力日数)でそれぞれ計算方式を切り替える
                            If PI_Nissu < PI_Hosyo_Nissu Then
                                ' With quantity 2, price 500, 3 days and 5 guaranteed days the
                                ' amount is 2×5×500=5000 before rounding.
                                decKin = COM07_RoundDecimal(PI_Sur * PI_Hosyo_Nissu * PI_Tanka, 0, PI_KngHsuFl, True)
                            Else
                                decKin = COM07_RoundDecimal(PI_Sur * PI_Nissu * PI_Tanka, 0, PI_KngHsuFl, True)
                            End If

                        Case genmHinSyuBnr.Rent_HigimeIkkatu '(レンタル日極一括のみ)
                            '金額＝数量×日数×単価
                            decKin = COM07_RoundDecimal(PI_Sur * PI_Nissu * PI_Tanka, 0, PI_KngHsuFl, True)

                        Case genmHinSyuBnr.Rent_TukigimeOnly  'レンタル月極めのみ
                            '金額＝数量×月数×単価
                            decKin = COM07_RoundDecimal(PI_Sur * PI_Tukisu * PI_Tanka, 0, PI_KngHsuFl, True)

                        ' In this branch the daily rate is rounded with PI_KngHsuFl, while the
                        ' final amount is rounded with UpDown rather than the caller's flag.
                        Case genmHinSyuBnr.Rent_TukigimeHiwariNew  'レンタル月極＋日割有
                            'グローバル変数 gunyHIWARI_TNK_HSU_HOUで計算方法を変える,(No14基本情報.docx 3.2.6 関連)
                            If gunyHIWARI_TNK_HSU_HOU = genmHiwariTnkHou.Hsu30 Then
                                '０：月額÷30日
                                Dim decTanka30Hiwari As Decimal = COM07_RoundDecimal(PI_Tanka / 30, gKetaTANKA_SYOSU_DISP, PI_KngHsuFl, False)
                                'デフォルト日数と計算用日数(入力日数)でそれぞれ計算方式を切り替える
                                If PI_NobeNissu < PI_Hosyo_Nissu Then
                                    decKin = COM07_RoundDecimal(PI_Sur * PI_Hosyo_Nissu * decTanka30Hiwari, 0, Com07_RoundKbn.UpDown, True)
                                Else
                                    '（数量×月数×単価＋数量×日数×１日当り単価
                                    decKin = COM07_RoundDecimal(PI_Sur * PI_Tukisu * PI_Tanka + PI_Sur * PI_Nissu * decTanka30Hiwari, 0, Com07_RoundKbn.UpDown, True)
                                End If
                            Else
                                '１：日割月/30日基準 
                                'デフォルト日数と計算用日数(入力日数)でそれぞれ計算方式を切り替える
                                If PI_NobeNissu < PI_Hosyo_Nissu Then
                                    '（数量×保証日数×単価/30)
                                    decKin = COM07_RoundDecimal((PI_Sur * PI_Hosyo_Nissu * PI_Tanka) / 30, 0, Com07_RoundKbn.UpDown, True)
                                Else
                                    '（数量×月数×単価＋数量×日数×単価/30)
                                    decKin = COM07_RoundDecimal(PI_Sur * PI_Tukisu * PI_Tanka + (PI_Sur * PI_Nissu * PI_Tanka) / 30, 0, Com07_RoundKbn.UpDown, True)
                                End If
                            End If

                        Case Else

                            '金額＝数量×単価
                            decKin = COM07_RoundDecimal(PI_Sur * PI_Tanka, 0, PI_KngHsuFl, True)

                    End Select

                ' A day count of 0 means a flat amount. Quantity 3 × price 500 gives 1500, and
                ' with 4 days it gives 3×4×500=6000.
                Case "412", "422"

                    If PI_Nissu = 0 Then

                        '金額＝数量×単価
                        decKin = COM07_RoundDecimal(PI_Sur * PI_Tanka, 0, PI_KngHsuFl, True)

                    Else

                        '金額＝数量×日数×単価
                        decKin = COM07_RoundDecimal(PI_Sur * PI_Nissu * PI_Tanka, 0, PI_KngHsuFl, True)

                    End If

                ' These slip types always use quantity × price, whatever the months and days.
                Case "413", "423"

                    '金額＝数量×単価
                    decKin = COM07_RoundDecimal(PI_Sur * PI_Tanka, 0, PI_KngHsuFl, True)

            End Select

            ' Same 11-digit limit as the cost calculation. A value outside it zeroes the amount in
            ' Finally and keeps -255.
            If decKin >= -99999999999D And decKin <= 99999999999D Then

                AutoCalc_Kin_Jyu = 0

            Else

                blnOverFLg = True

            End If


        Catch ex As OverflowException

            ' Overflow during the multiplication is reported with the same re-entry message as an
            ' out-of-range result.
            blnOverFLg = True

        Catch ex As Exception

            Dim stackTrace As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stackTrace.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & stackTrace.GetFrame(0).GetMethod().Name

        Finally

            ' Runs on every exit, so PO_Kin is always written, and it is 0 after any overflow.
            If blnOverFLg = True Then
                decKin = 0
                PO_ErrMsg = "金額の自動計算でオーバーフローしました。数量、単価を再入力して下さい。"
            End If
            PO_Kin = decKin

        End Try

    End Function


#End Region
#Region "受注データ削除"
    ''' <summary>
    ''' 受注削除データの一括削除メイン処理
    ''' </summary>
    ''' <param name="PI_OwnerForm">     I:Form Form.MEで指定</param>
    ''' <param name="PI_ErrLogFullPath">I:エラーログ出力先フルパス</param>
    ''' <param name="PO_ErrMsg">        O:エラーの場合のエラーメッセージ格納先</param>
    ''' <returns>  0:OK
    '''           15:削除データなし(総件数=0)
    '''          -50:エラーあり
    ''' 　      100:中断指示
    '''        負数:その他のエラー </returns>
    ''' <remarks></remarks>
    Public Function DataDeleteJyu(ByVal PI_OwnerForm As Form, _
                              ByVal PI_ErrLogFullPath As String, _
                              ByRef PO_ErrMsg As String) As Integer

        Const THIS_MODULE_NAME As String = "DataDeleteJyu"
        ' Returns -255 on any path that exits without setting another value, including failed
        ' queries, a failed transaction start and failed deletions.
        DataDeleteJyu = -255

        Dim ret As Integer                      'ファンクションリターン
        Dim retcom01 As Com01Def.Com01Err      'サービスルーチン戻り
        Dim strSysDateTime As String            '現在日時
        ' Finally reads this flag to decide whether an open transaction must be rolled back.
        Dim isTransBegin As Boolean = False     '1:トランザクション開始
        Dim frmSyori As FRM_COM09_001 = Nothing '処理中フォーム
        Dim dst As DataSet = Nothing
        Dim strSql As String = ""           'SQL文
        Dim intCnt As Integer               'カウンタ
        Try
            PO_ErrMsg = ""

            ' The error list is cleared first so that the log written below holds only this run's
            ' shipped-slip entries.
            m_ImpErrLst.Clear()
            '処理中フォームを表示
            frmSyori = New FRM_COM09_001(PI_OwnerForm, True, New String() {C_NOTICE_READ_DATA, C_NOTICE_DELETE_JYU})
            '処理件数初期化
            frmSyori.ShowProgress(0, 0, 2)

            '排他制御用の現在日時を取得する(更新中に他端末から更新しないため)
            strSysDateTime = gcnnMain.GetSvrTime(False)
            '******************************************************************
            '出荷データが存在していないかをチェックするSQL文作成
            strSql = MakeSqlJyuSyukka_Check(PO_ErrMsg)
            ' Ok from ExecuteAdapter means the query returned at least one shipped slip, and Inv
            ' means none.
            dst = New DataSet()
            '対象の出荷データ検索

            retcom01 = gcnnMain.ExecuteAdapter(strSql, dst, "")
            '返り値チェック
            Select Case retcom01
                ' The prompt defaults to No. Any answer other than Yes logs every shipped order
                ' number and stops the whole run; Yes goes on to delete all matching slips,
                ' shipped ones included.
                Case Com01Def.Com01Err.Ok '(出荷データあり)

                    '出荷済み伝票がある場合は、メッセージ表示
                    If MessageBox.Show _
                        ("出荷済みの受注伝票がありますが、削除してもよろしいですか？" _
                        & vbCrLf & "（削除した場合は売上データ、返却データも同時に削除されます）" _
                        , "伝票データインポート", _
                        MessageBoxButtons.YesNo, _
                        MessageBoxIcon.Question, _
                        MessageBoxDefaultButton.Button2) <> System.Windows.Forms.DialogResult.Yes Then

                        ' Adds one entry per distinct slip found by the query, identified by its
                        ' trimmed order number.
                        For intCnt = 0 To dst.Tables(0).Rows.Count - 1
                            'エラー詳細情報
                            AddToImpDataErrLst_Delete(m_ImpErrLst _
                                               , "受注番号:" & dst.Tables(0).Rows(intCnt).Item("JYU_NO").ToString.Trim _
                                               , "出荷データが発生しているため、このデータを削除できません。")

                        Next
                        '一括削除データにエラーがあればエラーログ作成
                        If MakeErrLogFile_Delete(m_ImpErrLst, PI_ErrLogFullPath) <> 0 Then
                            '一括削除データにエラーがありましたが、エラーログを作成できませんでした
                            m_OneErrMsg.strErrMsg = "一括削除データにエラーがありましたが、" & vbCrLf & _
                                                     "エラーログを作成できませんでした。"
                        Else
                            '一括削除データにエラーがありました。詳細はエラーログを参照
                            m_OneErrMsg.strErrMsg = "一括削除データにエラーがありました。" & vbCrLf & _
                                                     "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                        End If
                        ' The message object is filled differently depending on whether the log
                        ' file was written, and then added to the shared error list the caller
                        ' reads.
                        g_Errmsg.Add(m_OneErrMsg) '一括削除入力チェックのエラーリストにセット

                        ' This return happens before any transaction is opened, so nothing is
                        ' deleted; Finally still closes the progress form and disposes the
                        ' dataset.
                        Return -50

                    End If

                Case Com01Def.Com01Err.Inv '(対象データなし)
                    '出荷データがないため、そのまま削除処理へ

                    '*******************************************************************************
                Case Else
                    '一括削除対象の出荷データの検索に失敗しました。
                    PO_ErrMsg = "一括削除対象の出荷データの検索に失敗しました。"
                    ' A failed shipment query leaves -255 and stops before any deletion.
                    Exit Function
            End Select

            ' Completes the first of the two read steps, and the user can cancel before the slip
            ' list is loaded.
            frmSyori.CountUp(0) '件数カウントアップ
            System.Windows.Forms.Application.DoEvents()
            '処理中断が指示されているかをチェック
            If frmSyori.CancelClicked = True Then
                DataDeleteJyu = 100
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            Dim lisJyuHdT As New List(Of CLS_D06_Jyu.gtypJyuHd)
            ' 15 means no slip matched, which is reported as its own return value rather than as
            ' an error.
            ret = g_clsJyu.GetDenpyoLst(lisJyuHdT, PO_ErrMsg, True)
            '削除データがない場合
            If ret = 15 Then
                'データがありません。
                DataDeleteJyu = 15
                PO_ErrMsg = "指定した条件に一致する一括削除対象の受注伝票が存在しません。"
                Exit Function
                'その他のSelectエラー
            ElseIf ret <> 0 Then
                '一括削除対象の受注伝票の検索に失敗しました。
                PO_ErrMsg = "一括削除対象の受注伝票の検索に失敗しました。"
                ' The message from GetDenpyoLst is replaced with a fixed text.
                Exit Function
            End If

            '対象データが存在し処理を開始する
            frmSyori.CountUp(0) '件数カウントアップ
            System.Windows.Forms.Application.DoEvents()
            '処理中断が指示されているかをチェック
            If frmSyori.CancelClicked = True Then
                DataDeleteJyu = 100
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If
            '****************************************************
            '伝票データトランザクション開始
            retcom01 = gcnnMain.BeginTrans
            ' A nonzero result means no transaction was opened, so the flag stays False and
            ' Finally does not roll back.
            If retcom01 <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Function
            End If
            ' Set only after a successful start, so Finally rolls back only a transaction that is
            ' really open.
            isTransBegin = True
            '処理ステップを設定:伝票データ削除中
            '処理件数初期化
            frmSyori.ShowProgress(1, 0, lisJyuHdT.Count)
            For intCnt = 0 To lisJyuHdT.Count - 1
                ' Each deletion gets the shared sales object and the same server timestamp. On any
                ' failure the loop exits and Finally rolls back every slip deleted so far in this
                ' run.
                ret = g_clsJyu.DeleteOneDenpyo(g_clsUri, lisJyuHdT(intCnt), Nothing, strSysDateTime, False, PO_ErrMsg) '６：売上連携フラグを追加
                If ret <> 0 Then
                    Exit Function
                End If

                frmSyori.ShowProgress(1, intCnt + 1, lisJyuHdT.Count)
                System.Windows.Forms.Application.DoEvents()
                '処理中断が指示されているかをチェック
                If frmSyori.CancelClicked = True Then
                    ' The transaction is still open here, so cancelling during the loop rolls back
                    ' all deletions and leaves every slip in place.
                    DataDeleteJyu = 100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            Next

            lisJyuHdT.Clear()
            ' All slips are committed together, and only after the loop has finished without an
            ' error or a cancel.
            gcnnMain.Commit()
            ' Cleared after the commit so that Finally does not roll back work that has already
            ' been committed.
            isTransBegin = False

            DataDeleteJyu = 0

        Catch ex As Exception
            Dim stackTrace As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stackTrace.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & stackTrace.GetFrame(0).GetMethod().Name
        Finally
            ' Covers every early exit after BeginTrans: failed deletion, cancel or exception.
            If isTransBegin Then
                gcnnMain.RollBack()
                isTransBegin = False
            End If
            ' Errors while closing the form are swallowed so they cannot replace the return value
            ' or message already set.
            Try
                If Not frmSyori Is Nothing Then
                    frmSyori.Close()
                    frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            ' Dataset disposal is guarded the same way, and on early paths dst may still be
            ' Nothing.
            Try
                If Not dst Is Nothing Then
                    dst.Dispose()
                    dst = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try

    End Function
    ''' <summary>
    ''' 検索条件からＳＱＬを作成する(出荷データ存在チェック)
    ''' </summary>
    ''' <param name="PO_ErrMsg">    O: エラーの場合のエラーメッセージ格納</param>
    ''' <returns>  SQL文 </returns>
    ''' <remarks>出荷データが存在していないかをチェックするSQL文作成する</remarks>
    Private Function MakeSqlJyuSyukka_Check(ByRef PO_ErrMsg As String) As String

        Const THIS_METHOD_NAME As String = "MakeSqlJyuSyukka_Check"

        ' The query finds imported slips matching the current search conditions that have at least
        ' one shipment row for any of their lines.
        Dim strSql As New StringBuilder

        'SELECT DISTINCT 句
        strSql.Length = 0
        ' DISTINCT collapses the many body and shipment rows of one slip into a single row per
        ' slip.
        strSql.AppendLine("SELECT DISTINCT ")
        strSql.AppendLine(" JH.KAISYA_CD, ")
        strSql.AppendLine(" JH.JDATA_NO, ")
        strSql.AppendLine(" JH.JYU_NO ")
        strSql.AppendLine("FROM ")
        strSql.AppendLine(" D06_JYU_HD AS JH ")
        strSql.AppendLine("INNER JOIN D07_JYU_BD AS JB ON ")
        strSql.AppendLine(" (JH.KAISYA_CD = JB.KAISYA_CD AND ")
        strSql.AppendLine("  JH.JDATA_NO = JB.JDATA_NO) ")
        ' A shipment row matches a body line on company, data number and line sequence, so only
        ' slips with actually shipped lines appear.
        strSql.AppendLine("INNER JOIN D08_SYUKKA AS JS ON ")
        strSql.AppendLine(" (JB.KAISYA_CD = JS.KAISYA_CD AND ")
        strSql.AppendLine("  JB.JMEI_SEQ = JS.JMEI_SEQ AND ")
        strSql.AppendLine("  JB.JDATA_NO = JS.JDATA_NO) ")

        '検索条件指定がある場合は、WHERE 句指定条件
        strSql.AppendLine("WHERE ")
        ' The optional conditions come from the shared order object's search settings, and each
        ' one ends with AND so that the company clause can close the WHERE.
        With g_clsJyu.m_Joken
            If .JyuNo_Fr <> "" Then
                ' The order number is left-padded to 9 characters, so "123" becomes six spaces
                ' followed by 123, and it must match exactly.
                strSql.AppendLine(" JH.JYU_NO = '" _
                                  & Com06_ForSql(.JyuNo_Fr.Trim.PadLeft(9), False) & "' AND ")
            End If
            ' Both date limits are inclusive comparisons on the stored date string.
            If .Trk_Ymd_Fr <> "" Then
                strSql.AppendLine(" JH.TRK_YMD >= '" & Com06_ForSql(.Trk_Ymd_Fr, False) & "' AND ")
            End If
            If .Trk_Ymd_To <> "" Then
                strSql.AppendLine(" JH.TRK_YMD <= '" & Com06_ForSql(.Trk_Ymd_To, False) & "' AND ")
            End If

            ' Only slips flagged as imported are checked, which matches the bulk delete scope.
            strSql.AppendLine(" JH.IMPORT_FL = " & CStr(Import_FL.ON) & " AND ")
            ' The company condition is always present and carries no trailing AND, so the WHERE
            ' clause is valid even when no optional condition was added.
            strSql.AppendLine(" JH.KAISYA_CD = '" & Com06_ForSql(gstrKaiCd, False) & "' ")

            strSql.AppendLine("ORDER BY ")
            strSql.AppendLine(" JH.JDATA_NO ASC ")

            ' PO_ErrMsg is never assigned here, so the caller's message is left unchanged.
            MakeSqlJyuSyukka_Check = strSql.ToString()

        End With

    End Function
#End Region
End Module
