' Keeps the detail spreadsheet consistent with the slip's base dates. ResetKjnDate derives the
' tax, cost and stock base dates from the slip, start and delivery dates, falling back to
' StartUpSysYmd. It compares them with the values remembered in m_PreVal and runs only the
' all-line passes whose date moved, then recomputes totals once. Each all-line pass walks
' spd1_Main one detail line of DanSuu rows at a time, writes values through SpdComm, and calls the
' matching SpdInput_On_* handler only when a write reports a change. Further passes recompute
' selling prices and clear or refresh the HOSYO_NISSU cells, and a label helper formats numbers.
' Every routine except the label helper catches its own exceptions and shows them in a message box
' instead of passing them on.
Imports FarPoint.Win
Imports FarPoint.Win.Spread

Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

#Region "画面一般処理"

#Region "日付フォーマット・表示"

    ''' <summary>
    ''' Picks the format by comparing the label's Name with lblArariRitu and lblJurSum, so one
    ''' helper serves those two labels and any other amount label.
    ''' </summary>
    Private Sub SetNumericLabelText(ByVal PI_Label As Label, ByVal PI_Value As Object)
        If PI_Label Is Nothing Then Exit Sub

        With PI_Label
            'マイナス値は赤字
            If IsNumeric(PI_Value) AndAlso CDec(PI_Value) < 0 Then
                .ForeColor = Color.Red
            Else
                .ForeColor = Color.Black
            End If

            ' Cleared first so that a non-numeric or Nothing value leaves the label blank rather
            ' than showing the previous text.
            .Text = ""
            If IsNumeric(PI_Value) = True Then
                Select Case PI_Label.Name
                    Case Me.lblArariRitu.Name
                        ' CInt rounds to the nearest whole number with halves going to the even
                        ' side, so 12.5 shows "12%" and 13.5 shows "14%".
                        .Text = CInt(PI_Value) & "%"
                    Case Me.lblJurSum.Name
                        ' The pattern comes from the setting held in FK01.gstrFmtJurSyosuDisp
                        ' rather than a fixed format.
                        .Text = Format(CDec(PI_Value), FK01.gstrFmtJurSyosuDisp)
                    Case Else
                        ' Thousands separators and no decimals; for example, 1234567.8 shows
                        ' "1,234,568".
                        .Text = Format(CDec(PI_Value), "#,##0")
                End Select
            End If
        End With
    End Sub

#End Region

#End Region

#Region "日付再計算"

    '********************************************************************************
    '処理概要：再計算項目処理(税率・期間)処理
    '********************************************************************************
    Private Sub ResetKjnDate(ByVal PI_DenYmd As String, ByVal PI_StartYmd As String, ByVal PI_HaitYmd As String, _
                             Optional ByVal PI_ResetZeiritAndKikan_AllLine As Boolean = True, _
                             Optional ByVal PI_ResetGentnk_AllLine As Boolean = True, _
                             Optional ByVal PI_RefreshGenZaiko As Boolean = True)
        ' Writes the three base dates into m_KjnDate and reruns only the passes whose date differs
        ' from m_PreVal, so repeated calls with unchanged dates leave the spreadsheet untouched.
        ' The two flags let a caller move the remembered dates without recalculating rows.
        Dim strErr As String = ""
        ' Set when either pass reports at least one changed line, so totals are recomputed once at
        ' the end rather than after each pass.
        Dim blnRefreshTotal As Boolean = False

        Try
            ' Trim is called on every argument, so a Nothing argument raises an exception that
            ' reaches the Catch below and is shown as a message.
            PI_DenYmd = PI_DenYmd.Trim
            PI_StartYmd = PI_StartYmd.Trim
            PI_HaitYmd = PI_HaitYmd.Trim

            With m_KjnDate
                '起動時システム日付は、コンストラクタにて初期セット済
                '起算日は上書きする
                If PI_StartYmd <> "" Then
                    .TaxKjnYmd = PI_StartYmd
                Else
                    .TaxKjnYmd = .StartUpSysYmd
                End If
                '原価基準日は上書きする
                If PI_DenYmd <> "" Then
                    .GenkaKjnYmd = PI_DenYmd
                Else
                    .GenkaKjnYmd = .StartUpSysYmd
                End If
                '在庫基準日
                If FK01.gunyZAIKO_KJN = FKDef.genmZaikoKjn.HaitYmd AndAlso PI_HaitYmd <> "" Then
                    .ZaikoKjnYmd = PI_HaitYmd
                ElseIf PI_DenYmd <> "" Then
                    .ZaikoKjnYmd = PI_DenYmd
                Else
                    .ZaikoKjnYmd = .StartUpSysYmd
                End If
            End With

            ' Tax and stock dates are checked together: a change in either one reruns the
            ' days/tax-rate pass, even though that pass receives only the tax date.
            If m_PreVal.TaxKjnYmd <> m_KjnDate.TaxKjnYmd _
            Or m_PreVal.ZaikoKjnYmd <> m_KjnDate.ZaikoKjnYmd Then
                'どちらかの基準日が変わった

                '税率・期間諸率の関連項目を再計算
                m_PreVal.TaxKjnYmd = m_KjnDate.TaxKjnYmd
                ' Both remembered values are updated even when PI_ResetZeiritAndKikan_AllLine is
                ' False, so a later call with the same dates will not redo the skipped pass.
                m_PreVal.ZaikoKjnYmd = m_KjnDate.ZaikoKjnYmd
                If PI_ResetZeiritAndKikan_AllLine Then
                    ' The trimmed raw start and delivery dates are passed, not the fallback date.
                    ' An empty start date therefore leaves month and day counts unwritten while
                    ' tax rates are still refreshed.
                    If SpdResetNissuAndZeirit_AllLine(m_KjnDate.TaxKjnYmd, PI_StartYmd, PI_HaitYmd) > 0 Then
                        blnRefreshTotal = True
                    End If
                End If
            End If

            ' Compared independently of the tax and stock dates, so each pass can run alone or
            ' both can run in one call. m_PreVal is again updated whatever PI_ResetGentnk_AllLine
            ' says.
            If m_PreVal.GenkaKjnYmd <> m_KjnDate.GenkaKjnYmd Then
                '原価基準日が変わった
                m_PreVal.GenkaKjnYmd = m_KjnDate.GenkaKjnYmd
                If PI_ResetGentnk_AllLine Then
                    If SpdResetGenTnk_AllLine(m_KjnDate.GenkaKjnYmd) > 0 Then
                        blnRefreshTotal = True
                    End If
                End If
            End If

            ' Reached only when a pass counted at least one non-cancelled line as changed.
            If blnRefreshTotal Then
                '全行合計再計算
                Me.RefreshTotal(-1)
            End If

        Catch ex As Exception
            ' GetFrame(0) of a fresh StackTrace is this method itself, so the message names this
            ' class and method rather than where the exception was thrown.
            Dim objFrame As StackFrame = (New StackTrace()).GetFrame(0)
            strErr = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod.ReflectedType.ToString _
                                & vbNewLine & objFrame.GetMethod.Name
        Finally
            If strErr <> "" Then
                ' Errors are reported here and not rethrown, so the caller carries on as though
                ' the recalculation finished.
                MessageBox.Show(strErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '********************************************************************************
    '機能      :指定日付に対する全明細行の再計算項目処理(期間・税率)を処理する
    '
    '仮引数    :PI_TaxKjnYmd 基準日（税率分）
    '           PI_StartYmd 起算日
    '           PI_HaitYmd  配達日
    '
    '戻り値    :変更のあった行数
    '********************************************************************************
    Private Function SpdResetNissuAndZeirit_AllLine(ByVal PI_TaxKjnYmd As String, ByVal PI_StartYmd As String, ByVal PI_HaitYmd As String) As Integer
        ' For every detail line, recomputes months and days from the start date and the line's
        ' HENK_YMD, and looks up the tax rate for PI_TaxKjnYmd. Dependent recalculation runs only
        ' for cells whose written value changed. The count covers non-cancelled lines where either
        ' value changed.
        Dim decKihonTanka As Decimal
        Dim blnChg_Zeirit As Boolean
        Dim blnChg_Mon, blnChg_Nisu As Boolean
        Dim blnUpd_Nisu, blnUpd_Zeirit As Boolean

        Dim strErr As String = ""
        Dim I, intEndRow As Integer
        Dim intRtn As Integer = 0

        Dim lstRows As New List(Of String) '本体明細一覧

        Try
            With m_SpdInfo
                '全明細行
                intEndRow = spd1_Main.RowCount - 1

                ' When adding rows is allowed, the last DanSuu rows form the empty entry line and
                ' are left out.
                If m_GamenKyoka.RowAdd Then
                    intEndRow = intEndRow - m_SpdInfo.DanSuu
                End If

                For I = 0 To intEndRow - m_SpdInfo.DanSuu + 1 Step .DanSuu
                    ' Reset per line so that a change on one line is not counted again on the
                    ' next.
                    blnChg_Mon = False
                    blnChg_Nisu = False
                    blnUpd_Nisu = False
                    blnUpd_Zeirit = False

                    ' A checked DelChk marks a cancelled line: it is still recalculated but never
                    ' added to the returned count.
                    Dim blnCancelChk As Boolean = SpdComm.GetCellValue_Boolean(spd1_Main, I + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu)
                    Dim strDenkuCd As String = SpdComm.GetCellValue_String(spd1_Main, I + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)
                    FK07.FK07_GetDenkuIdx(m_DenkuJyuAll, strDenkuCd)

                    Dim strTKUBUN As String = SpdComm.GetCellValue_String(spd1_Main, I + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu)
                    Dim intHinSyuBnr As Integer = SpdComm.GetCellValue_Integer(spd1_Main, I + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu)

                    Dim strHenkYmd As String = SpdComm.GetCellValue_Date(spd1_Main, I + .Fld(fldId.HENK_YMD).Dan, .Fld(fldId.HENK_YMD).Retu)
                    Dim decTukisu As Decimal = SpdComm.GetCellValue_Decimal(spd1_Main, I + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu)
                    Dim decNissu As Decimal = SpdComm.GetCellValue_Decimal(spd1_Main, I + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu)
                    Dim strZeiKbn As String = SpdComm.GetCellValue_String(spd1_Main, I + .Fld(fldId.KAZEI_CD).Dan, .Fld(fldId.KAZEI_CD).Retu)

                    '日数計算処理
                    Com06.Com06_CalcYoteiNissu(intHinSyuBnr, PI_StartYmd, strHenkYmd, decTukisu, decNissu, decKihonTanka, MDL_Main.g_Toksk.SIME_YMD1)

                    ' The day calculation above runs for every line, but its results are written
                    ' only when both the start date and HENK_YMD are non-empty.
                    If PI_StartYmd.Trim <> "" And strHenkYmd.Trim <> "" Then
                        '起算日と日付が設定されている場合
                        Select Case strDenkuCd
                            ' DENKU_CD 410 and 420 receive both months and days, while 412 and 422
                            ' receive only the NISSU cell, filled from the decKihonTanka output.
                            ' Any other code writes nothing, so the change flags stay False.
                            Case "410", "420"
                                '月数・日数を更新
                                SpdComm.SetCellValue_Decimal(spd1_Main, I + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu, decTukisu, blnChg_Mon)
                                SpdComm.SetCellValue_Decimal(spd1_Main, I + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu, decNissu, blnChg_Nisu)
                            Case "412", "422"
                                '基本品も日数を更新
                                SpdComm.SetCellValue_Decimal(spd1_Main, I + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu, decKihonTanka, blnChg_Nisu)
                        End Select

                        ' The lock handling for a month/day change runs on cancelled lines too;
                        ' only the count skips them.
                        If blnChg_Mon Or blnChg_Nisu Then
                            '月数・日数が更新されていれば最新化
                            If blnCancelChk = False Then
                                blnUpd_Nisu = True
                            End If

                            '月数,日数変更による親セルロック、他セルロックの処理
                            SpdInput_On_Tukisu_Nissu(I, True)
                        End If
                    End If

                    '指定日付での税率区分名称から消費税率を取得
                    Dim intZeirit As Integer = MDL_FK14.FK14_GetZeirit(MDL_Main.g_Kazei, strZeiKbn, PI_TaxKjnYmd)
                    'セルへの設定
                    SpdComm.SetCellValue_Integer(spd1_Main, I + .Fld(fldId.ZEIRIT).Dan, .Fld(fldId.ZEIRIT).Retu, intZeirit, blnChg_Zeirit)
                    ' A changed rate reruns the cost and amount handlers for both the line and its
                    ' base item, so tax-dependent amounts follow the new rate.
                    If blnChg_Zeirit Then
                        '消費税率が更新されていれば
                        If blnCancelChk = False Then
                            blnUpd_Zeirit = True
                        End If

                        '消費税率の変更に伴い金額再計算
                        SpdInput_On_Genka(I, False)
                        SpdInput_On_Kin(I, False)
                        '消費税率の変更に伴い金額再計算(基本品も行う)
                        SpdInput_On_KihonGenka(I, False)
                        SpdInput_On_KihonKin(I, False)
                    End If

                    ' A line counts once even when both the month/day values and the tax rate
                    ' changed.
                    If blnUpd_Nisu _
                    OrElse blnUpd_Zeirit Then
                        'どちらかに変更がある
                        intRtn += 1
                    End If
                Next
            End With

        Catch ex As Exception
            Dim objFrame As StackFrame = (New StackTrace()).GetFrame(0)
            strErr = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod.ReflectedType.ToString _
                                & vbNewLine & objFrame.GetMethod.Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' Also returned after an error, so the caller may get a partial count and still refresh
        ' totals.
        Return intRtn
    End Function

    '********************************************************************************
    '機能      :指定日付に対する全明細行の原価単価を再計算する
    '
    '引数      :PI_GenkaKjnYmd 基準日（原価更新用）
    '
    '戻り値    :変更のあった行数
    '********************************************************************************
    Private Function SpdResetGenTnk_AllLine(ByVal PI_GenkaKjnYmd As String) As Integer
        ' Re-reads the cost unit price of each product line for PI_GenkaKjnYmd, using the line's
        ' costing method: last purchase or per-warehouse moving average. The looked-up figure goes
        ' into its own cell. For DENKU_CD 410/420 lines below Rent_Kihon, the signed result is
        ' written to GENTANKA. Returns the number of non-cancelled lines whose GENTANKA changed.
        Dim decGenka As Decimal
        Dim strDenkuCd, strTKUBUN, strSoukoCode As String
        Dim intHinsyuary As Integer
        Dim decLastSirTnk, decSoukoMovingAvg, decLastGenkaTnk As Decimal
        Dim blnChg_Genka As Boolean
        Dim intHinSyuBnr As FKDef.genmHinSyuBnr
        Dim intGenkaHou As FKDef.genmGenkaHou

        Dim strErr As String = ""
        Dim I, intEndRow As Integer
        Dim intRtn As Integer = 0

        Try
            With m_SpdInfo

                '全明細行
                intEndRow = spd1_Main.RowCount - 1

                If m_GamenKyoka.RowAdd Then
                    intEndRow = intEndRow - m_SpdInfo.DanSuu
                End If

                For I = 0 To intEndRow - m_SpdInfo.DanSuu + 1 Step .DanSuu
                    Dim blnCancelChk As Boolean = SpdComm.GetCellValue_Boolean(spd1_Main, I + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu)

                    strDenkuCd = SpdComm.GetCellValue_String(spd1_Main, I + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)
                    ' Position of this DENKU_CD in m_DenkuJyuAll, used below to take the sign for
                    ' the unit price.
                    intHinsyuary = FK07.FK07_GetDenkuIdx(m_DenkuJyuAll, strDenkuCd)
                    strTKUBUN = SpdComm.GetCellValue_String(spd1_Main, I + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu)

                    ' Warehouse code is read only when warehouse use is enabled; otherwise it is
                    ' empty.
                    If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                        '倉庫利用有りの場合
                        strSoukoCode = SpdComm.GetCellValue_String(spd1_Main, I + .Fld(fldId.SOUKO_CD).Dan, .Fld(fldId.SOUKO_CD).Retu)
                    Else
                        strSoukoCode = ""
                    End If

                    intHinSyuBnr = SpdComm.GetCellValue_Integer(spd1_Main, I + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu)
                    Dim intZeirit As Integer = SpdComm.GetCellValue_Integer(spd1_Main, I + .Fld(fldId.ZEIRIT).Dan, .Fld(fldId.ZEIRIT).Retu)
                    intGenkaHou = SpdComm.GetCellValue_Integer(spd1_Main, I + .Fld(fldId.Hin_GENKA_HOU).Dan, .Fld(fldId.Hin_GENKA_HOU).Retu)
                    decGenka = SpdComm.GetCellValue_Decimal(spd1_Main, I + .Fld(fldId.GenTnk_Standard).Dan, .Fld(fldId.GenTnk_Standard).Retu)

                    ' Lines with no product code, or with a costing method of 0, are skipped
                    ' entirely.
                    If strTKUBUN <> "" AndAlso CInt(intGenkaHou) <> 0 Then
                        '商品明細であれば
                        Select Case intGenkaHou
                            ' A return of 0 from FK08_GetLastSirTnk is success. Any other return
                            ' leaves through Exit Try, so the remaining lines are not processed
                            ' and Finally shows strErr if the lookup set it.
                            Case FKDef.genmGenkaHou.LastSir
                                'LS
                                '原価方法が最終仕入であれば
                                If FK08.FK08_GetLastSirTnk(strTKUBUN, PI_GenkaKjnYmd, decLastSirTnk, strErr) = 0 Then
                                    'Get成功
                                    SpdComm.SetCellValue_Decimal(spd1_Main, I + .Fld(fldId.GenTnk_LastSir).Dan, .Fld(fldId.GenTnk_LastSir).Retu, decLastSirTnk, False)
                                    decLastGenkaTnk = decLastSirTnk
                                Else
                                    'Get失敗
                                    Exit Try
                                End If

                            ' Looked up only when warehouse use is enabled. A return of -255 from
                            ' FK11_CalcSoukoAvgTnk is failure and, as above, ends the whole pass
                            ' via Exit Try.
                            Case FKDef.genmGenkaHou.SoukoMovingAvg
                                'SM
                                '原価方法が倉庫別移動平均原価法であれば
                                If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                                    '倉庫利用が有りの場合に、倉庫情報が取得できれば
                                    If FK11.FK11_CalcSoukoAvgTnk(0, strSoukoCode, strTKUBUN, PI_GenkaKjnYmd, decSoukoMovingAvg, strErr) <> -255 Then
                                        'Get成功
                                        SpdComm.SetCellValue_Decimal(spd1_Main, I + .Fld(fldId.GenTnk_SoukoAvg).Dan, .Fld(fldId.GenTnk_SoukoAvg).Retu, decSoukoMovingAvg, False)
                                        decLastGenkaTnk = decSoukoMovingAvg
                                        ' A zero average falls back to the line's GenTnk_Standard
                                        ' value; for example, an average of 0 with a standard of
                                        ' 850 gives 850.
                                        If decLastGenkaTnk = 0 Then
                                            '平均が0の場合は現在の原価を使用
                                            decLastGenkaTnk = decGenka
                                        End If
                                    Else
                                        'Get失敗
                                        Exit Try
                                    End If
                                End If
                        End Select

                        '原価計算ロジックの変更により常に更新処理を行う
                        If strDenkuCd = "410" OrElse strDenkuCd = "420" Then
                            ' Only DENKU_CD 410/420 lines whose HIN_SYU_BNR is below Rent_Kihon
                            ' have GENTANKA rewritten; this happens whether or not the stored
                            ' value already matches.
                            If intHinSyuBnr < FKDef.genmHinSyuBnr.Rent_Kihon Then
                                ' The sign comes from the DENKU_CD entry, not the lookup: Math.Abs
                                ' drops any sign and TANKA_FUGO applies it. A lookup of -1200
                                ' gives 1200 with TANKA_FUGO 1 and -1200 with -1.
                                decLastGenkaTnk = Math.Abs(decLastGenkaTnk) * m_DenkuJyuAll(intHinsyuary).TANKA_FUGO
                                SpdComm.SetCellValue_Decimal(spd1_Main, I + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu, decLastGenkaTnk, blnChg_Genka)
                                ' The GENTANKA handler runs for cancelled lines too, but only
                                ' non-cancelled ones are counted.
                                If blnChg_Genka Then
                                    '原価単価が更新されていれば
                                    SpdInput_On_GenTanka(I, False)
                                    If blnCancelChk = False Then
                                        intRtn += 1
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            End With

        Catch ex As Exception
            Dim objFrame As StackFrame = (New StackTrace()).GetFrame(0)
            strErr = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod.ReflectedType.ToString _
                                & vbNewLine & objFrame.GetMethod.Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' After an Exit Try, this is the count of lines changed before the failing lookup.
        Return intRtn
    End Function

    ''' <summary>
    ''' Recomputes the selling unit price of every DENKU_CD 410/420 line, choosing the rental or
    ''' sales lookup by HIN_SYU_BNR, and returns how many lines changed. Unlike the cost and
    ''' days/tax passes, it counts cancelled lines as well.
    ''' </summary>
    Private Function SpdResetTanka_AllLine(ByVal PI_TaxKjnYmd As String) As Integer
        Dim strDenkuCd, strTKUBUN As String
        Dim lngHinsyuary As Integer
        Dim intHinSyuBnr As FKDef.genmHinSyuBnr
        Dim blnChg As Boolean

        Dim strErr As String = ""
        Dim I, intEndRow As Integer

        Dim decNewTnk, decNewTnk61 As Decimal
        Dim intRtn As Integer = 0

        Try
            With m_SpdInfo
                '全明細行
                intEndRow = spd1_Main.RowCount - 1

                If m_GamenKyoka.RowAdd Then
                    intEndRow = intEndRow - m_SpdInfo.DanSuu
                End If

                For I = 0 To intEndRow - m_SpdInfo.DanSuu + 1 Step .DanSuu
                    blnChg = False

                    Dim blnCancelChk As Boolean = SpdComm.GetCellValue_Boolean(spd1_Main, I + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu)

                    strDenkuCd = SpdComm.GetCellValue_String(spd1_Main, I + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)
                    lngHinsyuary = FK07.FK07_GetDenkuIdx(m_DenkuJyuAll, strDenkuCd)
                    strTKUBUN = SpdComm.GetCellValue_String(spd1_Main, I + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu)
                    intHinSyuBnr = SpdComm.GetCellValue_Integer(spd1_Main, I + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu)

                    ' Lines with any other DENKU_CD keep their price and are not counted.
                    If strDenkuCd = "410" OrElse strDenkuCd = "420" Then

                        Select Case intHinSyuBnr
                            ' Two rental lookups are made: one for TANKA with the line's own
                            ' category, and one for KIHON_TANKA with Rent_Messon_Tnkset. Both
                            ' writes share blnChg, so the flag holds what the second write
                            ' reported.
                            Case Is >= FKDef.genmHinSyuBnr.Rent_Kihon
                                'レンタル品
                                Dim argGtypFK08UriTnkArg As FK08.gtypFK08UriTnkArg = Nothing
                                ' The argument block is filled by SetFK08UriTnkArg before each
                                ' lookup.
                                SetFK08UriTnkArg(argGtypFK08UriTnkArg)
                                Call FK08.GetUriTnk_Rental(argGtypFK08UriTnkArg, strTKUBUN, intHinSyuBnr, decNewTnk, FK08.FK08GetUriTnk_SorceTable.None, False)
                                ' Same sign rule as for cost: the absolute value times this
                                ' DENKU_CD's TANKA_FUGO.
                                decNewTnk = Math.Abs(decNewTnk) * m_DenkuJyuAll(lngHinsyuary).TANKA_FUGO
                                SpdComm.SetCellValue_Decimal(spd1_Main, I + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu, decNewTnk, blnChg)

                                Call FK08.GetUriTnk_Rental(argGtypFK08UriTnkArg, strTKUBUN, FKDef.genmHinSyuBnr.Rent_Messon_Tnkset, decNewTnk61, FK08.FK08GetUriTnk_SorceTable.None, True)
                                decNewTnk61 = Math.Abs(decNewTnk61) * m_DenkuJyuAll(lngHinsyuary).TANKA_FUGO
                                SpdComm.SetCellValue_Decimal(spd1_Main, I + .Fld(fldId.KIHON_TANKA).Dan, .Fld(fldId.KIHON_TANKA).Retu, decNewTnk61, blnChg)

                            ' Messon lines are left unchanged and never counted.
                            Case FKDef.genmHinSyuBnr.Messon
                                '見積商品は対象外
                            Case Else
                                ' Every other category uses the sales lookup and writes only
                                ' TANKA.
                                Dim argGtypFK08UriTnkArg As FK08.gtypFK08UriTnkArg = Nothing
                                SetFK08UriTnkArg(argGtypFK08UriTnkArg)
                                'レンタル品以外
                                Call FK08.GetUriTnk_Hanbai(argGtypFK08UriTnkArg, strTKUBUN, decNewTnk, FK08.FK08GetUriTnk_SorceTable.None)
                                decNewTnk = Math.Abs(decNewTnk) * m_DenkuJyuAll(lngHinsyuary).TANKA_FUGO
                                SpdComm.SetCellValue_Decimal(spd1_Main, I + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu, decNewTnk, blnChg)
                        End Select

                        ' A changed price reruns the price-input handler for the line and adds it
                        ' to the count.
                        If blnChg Then
                            '単価が更新されていれば再計算
                            SpdInput_On_Tanka(I, False)
                            intRtn += 1
                        End If
                    End If
                Next
            End With

        Catch ex As Exception
            Dim objFrame As StackFrame = (New StackTrace()).GetFrame(0)
            strErr = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod.ReflectedType.ToString _
                                & vbNewLine & objFrame.GetMethod.Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn
    End Function


#Region "「保守期間」関連"

    '********************************************************************************
    '機能      :全明細行の保守期間を初期化する
    '
    '仮引数    :なし
    '
    '戻り値    :なし
    '********************************************************************************
    Private Sub SpdResetHosyoNissu_AllLine()
        ' Sets HOSYO_NISSU to 0 on every product line. It also refreshes the cell state of lines
        ' whose HIN_SYU_BNR is Rent_Higime or Rent_TukigimeHiwariNew. Nothing is returned; errors
        ' surface only through the message box.
        Dim strErr As String = ""
        Dim I, intEndRow As Integer

        Dim strDenkuCd As String
        Dim intHosyo As Integer
        Dim intHinSyuBnr As FKDef.genmHinSyuBnr
        Dim blnChg As Boolean

        Try
            With m_SpdInfo

                '全明細行
                intEndRow = spd1_Main.RowCount - 1

                If m_GamenKyoka.RowAdd Then
                    intEndRow = intEndRow - m_SpdInfo.DanSuu
                End If

                For I = 0 To intEndRow - m_SpdInfo.DanSuu + 1 Step .DanSuu
                    Dim blnCancelChk As Boolean = SpdComm.GetCellValue_Boolean(spd1_Main, I + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu)

                    strDenkuCd = SpdComm.GetCellValue_String(spd1_Main, I + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)
                    FK07.FK07_GetDenkuIdx(m_DenkuJyuAll, strDenkuCd)
                    Dim strTKUBUN As String = SpdComm.GetCellValue_String(spd1_Main, I + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu)
                    intHinSyuBnr = SpdComm.GetCellValue_Integer(spd1_Main, I + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu)

                    intHosyo = SpdComm.GetCellValue_Integer(spd1_Main, I + .Fld(fldId.HOSYO_NISSU).Dan, .Fld(fldId.HOSYO_NISSU).Retu)

                    ' Lines without a product code keep their value; a value already 0 is not
                    ' rewritten, so no handler runs for it.
                    If strTKUBUN <> "" Then
                        '商品明細行であれば
                        If intHosyo <> 0 Then
                            '保守期間が設定されていれば初期化
                            SpdComm.SetCellValue_Integer(spd1_Main, I + .Fld(fldId.HOSYO_NISSU).Dan, .Fld(fldId.HOSYO_NISSU).Retu, 0, blnChg)
                            If blnChg Then
                                ' The cleared value is pushed through the month/day handler for
                                ' this line, as a manual change would be.
                                SpdInput_On_Tukisu_Nissu(I, False)
                            End If
                        End If
                    End If

                    ' The cell-state refresh for these two categories runs on every line,
                    ' cancelled or not, and whether or not a value was cleared.
                    If intHinSyuBnr = FKDef.genmHinSyuBnr.Rent_Higime _
                    Or intHinSyuBnr = FKDef.genmHinSyuBnr.Rent_TukigimeHiwariNew Then
                        SpdSetCellState_OneLine(I)
                    End If
                Next
            End With

        Catch ex As Exception
            Dim objFrame As StackFrame = (New StackTrace()).GetFrame(0)
            strErr = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod.ReflectedType.ToString _
                                & vbNewLine & objFrame.GetMethod.Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Applies only the cell-state refresh of SpdResetHosyoNissu_AllLine, without clearing any
    ''' value. Unlike that method, it skips cancelled lines.
    ''' </summary>
    Private Sub SpdSetHosyoNissuState_AllLine()
        Dim strErr As String = ""
        Dim I, intEndRow As Integer

        Dim blnCancelChk As Boolean
        Dim intHinSyuBnr As FKDef.genmHinSyuBnr

        Try
            With m_SpdInfo
                '全明細行
                intEndRow = spd1_Main.RowCount - 1

                If m_GamenKyoka.RowAdd Then
                    intEndRow = intEndRow - m_SpdInfo.DanSuu
                End If

                ' Same line walk as the other passes: one detail line per DanSuu rows, excluding
                ' the entry line when adding rows is allowed.
                For I = 0 To intEndRow - m_SpdInfo.DanSuu + 1 Step .DanSuu
                    blnCancelChk = SpdComm.GetCellValue_Boolean(spd1_Main, I + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu)
                    intHinSyuBnr = SpdComm.GetCellValue_Integer(spd1_Main, I + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu)

                    If blnCancelChk = False Then
                        If intHinSyuBnr = FKDef.genmHinSyuBnr.Rent_Higime _
                        Or intHinSyuBnr = FKDef.genmHinSyuBnr.Rent_TukigimeHiwariNew Then
                            SpdSetCellState_OneLine(I)
                        End If
                    End If
                Next
            End With

        Catch ex As Exception
            Dim objFrame As StackFrame = (New StackTrace()).GetFrame(0)
            strErr = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod.ReflectedType.ToString _
                                & vbNewLine & objFrame.GetMethod.Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#End Region
End Class
