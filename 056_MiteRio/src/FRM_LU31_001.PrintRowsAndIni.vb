' Writes one report row per call into the XlsxReport1 worksheet: sales or payment detail rows,
' subtotal rows built from a KeiStruct accumulator, and a carried-forward balance row. It also
' loads and saves the report options in an INI section named after the form. Every row writer uses
' m_xlsOutRowCount as the current worksheet offset, writes its cells at that offset, draws rules
' with PrintKeisen, then advances the offset by m_Design_Rows. The detail and subtotal writers
' first check whether the page is full and call MakeNewPage. Running totals sit in m_denKei
' (current slip) and m_tokKei (customer); PrintRowMeisai reads them for the balance and
' PrintRowKei prints them. ReadIni fills MDL_LU31_Main.m_Joken, whose tax-output and slip-total
' modes steer the detail layout, and WriteIni stores those settings back.
Partial Public Class FRM_LU31_001
    Inherits FRM_COM01_001

    '明細行印刷
    Private Function PrintRowMeisai(ByRef PI_row As DataRow, ByRef PO_ErrMsg As String) As Integer
        ' Set only when this call started a new page; the payment layout uses it to repeat the
        ' slip date on the first row of the new page.
        Dim blnNewPage As Boolean       '新しいブロックになったときtrue
        Dim iRow As Integer    'ワークシート行
        ' Stays 0 unless the row is a last line with GENKAKE_FL 1, so in every other case it adds
        ' nothing to the balance sum.
        Dim decTmpZan As Decimal    '仮計算用残金

        ' -255 stays the result on any early exit or exception; only reaching the end returns 0.
        PrintRowMeisai = -255
        Try
            PO_ErrMsg = ""
            With Me.XlsxReport1
                ' A page holds C_DSN_MAISAI_CNT design blocks of m_Design_Rows rows each; for
                ' example, 20 blocks of 2 rows means that an offset of 40 fills the page, so a new
                ' page starts before anything is written.
                If Me.m_xlsOutRowCount >= C_DSN_MAISAI_CNT * Me.m_Design_Rows Then
                    Call MakeNewPage(False, PO_ErrMsg) '改ページ
                    blnNewPage = True
                End If

                ' Captured after any page break, so every cell of this row goes into the same
                ' design block at this offset.
                iRow = Me.m_xlsOutRowCount
                ' Counts the printed lines of the current slip; the value 1 marks the slip's first
                ' line, which is when the date and slip number are written.
                Me.m_denKei.LineSu += 1

                ' DATA_TYPE "5" rows use the sales layout with quantity, price and tax columns;
                ' any other value takes the Else layout with the payment amount.
                If CStr(PI_row("DATA_TYPE")) = "5" Then
                    ' Separate Select blocks on GYO_SYU_FL interleave Normal-only cells with cells
                    ' written for every line type. Other line types skip the date, codes and
                    ' dates, but still get product kind, tax class, quantity, price and amounts.
                    Select Case CInt(PI_row("GYO_SYU_FL"))
                        Case FKDef.genmGyoSyuFL.Normal
                            '通常行
                            If Me.m_denKei.LineSu = 1 Or iRow = 0 Then
                                '伝票日付 0行目の時は必ず
                                .Cell("**伝票日付", , iRow).Value = Com06.Com06_DayFmt(PI_row("DEN_YMD"))
                            End If
                            '行No
                            .Cell("**行No", , iRow).Value = CStr(PI_row("LINE_NO"))
                            '商品コード
                            .Cell("**商品コード", , iRow).Value = CStr(PI_row("HIN_CD"))
                            '規格・型番
                            .Cell("**規格・型番", , iRow).Value = CStr(PI_row("KIKAKU"))
                            '単位名
                            .Cell("**単位名", , iRow).Value = CStr(PI_row("TANI_NM"))

                            '２行目以降数量のあとに月数が入る場合
                            If CInt(PI_row("TUKISU")) <> 0 Then
                                .Cell("**月数", , iRow).Value = CStr(PI_row("TUKISU"))
                            End If
                            If CInt(PI_row("LINE_NO")) = 1 AndAlso CInt(PI_row("GYO_SYU_FL")) = 0 Then
                                '現場名
                                .Cell("**現場名", , iRow).Value = CStr(PI_row("GENBA_NM1")).Trim & CStr(PI_row("GENBA_NM2")).Trim
                            End If

                    End Select

                    Select Case CInt(PI_row("GYO_SYU_FL"))
                        Case FKDef.genmGyoSyuFL.Normal
                            '通常行
                            '期間From
                            .Cell("**期間From", , iRow).Value = Com06.Com06_DayFmt(PI_row("KIKAN_FROM"))
                    End Select

                    '商品種別略名
                    .Cell("**商品種別略名", , iRow).Value = CStr(PI_row("HIN_SYU_RM"))

                    '課税区分
                    .Cell("**課税区分", , iRow).Value = CStr(PI_row("URI_KAZEI_RM")) + " " + If(CInt(PI_row("URI_ZEIRIT")) = 0, "", CStr(PI_row("URI_ZEIRIT")) + "%")
                    '伝区
                    .Cell("**伝区", , iRow).Value = CStr(PI_row("DENKU_RM"))

                    Select Case CInt(PI_row("GYO_SYU_FL"))
                        Case FKDef.genmGyoSyuFL.Normal
                            '通常行
                            If Me.m_denKei.LineSu = 1 Or iRow = 0 Then
                                '伝票No 0行目の時は必ず
                                .Cell("**伝票No", , iRow).Value = CStr(PI_row("DEN_NO"))
                            End If
                            '品名
                            .Cell("**品名", , iRow).Value = CStr(PI_row("HIN_NM1"))
                            '備考
                            .Cell("**備考", , iRow).Value = CStr(PI_row("BIKOU"))
                            ' The child customer abbreviation is printed only when it differs from
                            ' the billing customer abbreviation after trimming; otherwise the
                            ' column stays blank.
                            If CStr(PI_row("SEQSK_RM")).Trim = CStr(PI_row("TOKSK_RM")).Trim Then
                            Else
                                '得意先略名
                                .Cell("**得意先略名_子", , iRow).Value = CStr(PI_row("TOKSK_RM"))
                            End If
                    End Select

                    Select Case CInt(PI_row("GYO_SYU_FL"))
                        Case FKDef.genmGyoSyuFL.Normal
                            '通常行
                            '期間To
                            .Cell("**期間To", , iRow).Value = Com06.Com06_DayFmt(PI_row("KIKAN_TO"))
                    End Select

                    '数量
                    .Cell("**数量", , iRow).Attr.Format = FK01.gstrFmtSurSyosuDisp
                    ' The format is set before the value so the quantity uses the configured
                    ' decimal display; the raw field is assigned so the cell stays numeric.
                    .Cell("**数量", , iRow).Value = PI_row("SUR")
                    '単価
                    .Cell("**単価", , iRow).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    .Cell("**単価", , iRow).Value = PI_row("TANKA")

                    Select Case CInt(PI_row("GYO_SYU_FL"))
                        Case FKDef.genmGyoSyuFL.Normal
                            '通常行
                            '日数
                            If CInt(PI_row("NISSU")) <> 0 Then
                                .Cell("**日数", , iRow).Value = CStr(PI_row("NISSU"))
                            End If
                    End Select

                    '３行目は消費税のあとに月数で売上金額が入る
                    'それなのに税込み金額を入れると差になるため空にしておく(伝票の画面で月履歴開放欄に全部転記するため)
                    If CInt(PI_row("TAX_PROC_FL")) = FKDef.genmTaxProcFl.DenUti Or CInt(PI_row("TAX_PROC_FL")) = FKDef.genmTaxProcFl.Touzitu Then
                        '売上金額 伝票単位で計算しているもの・月決の翌月以降（10月分３行目も煽り計算の金額に含まれる）
                        .Cell("**売上金額", , iRow).Attr.Format = "#,##0"
                        ' Slip-unit and same-day tax rows (DenUti, Touzitu) show only the sales
                        ' amount and no per-line tax, matching the slip subtotal that prints their
                        ' tax.
                        .Cell("**売上金額", , iRow).Value = CDec(PI_row("URI_KIN"))
                    Else
                        ' For the other tax modes, the cells depend on the tax output method in
                        ' m_Joken and on whether LINE_NO reaches gunyTAX_LAST_LINE_NO.
                        Select Case MDL_LU31_Main.m_Joken.ZeiSyutuHou
                            Case FKDef.genmZeiSansyutu.Hanasu
                                '税込表示する時
                                If CDbl(PI_row("LINE_NO")) >= FK01.gunyTAX_LAST_LINE_NO Then
                                    '売上税
                                    .Cell("**売上税", , iRow).Attr.Format = "#,##0"
                                    .Cell("**売上税", , iRow).Value = PI_row("URI_IKKATUZEI")
                                Else
                                    '売上金額
                                    .Cell("**売上金額", , iRow).Attr.Format = "#,##0"
                                    .Cell("**売上金額", , iRow).Value = CDec(PI_row("URI_KIN"))
                                End If

                            Case Else
                                ' In the other modes, lines at or above the threshold print only
                                ' URI_ZEI, while lower lines print both their own tax and their
                                ' amount.
                                If CDbl(PI_row("LINE_NO")) >= FK01.gunyTAX_LAST_LINE_NO Then
                                    '税金もO/Nになるように作り直し 金額にレイアウトを合わせる
                                    .Cell("**売上税", , iRow).Attr.Format = "#,##0"
                                    If CInt(PI_row("TAX_PROC_FL")) = FKDef.genmTaxProcFl.Nasi Then
                                        .Cell("**売上税", , iRow).Value = CDec(PI_row("URI_ZEI")) '消費税
                                    Else
                                        .Cell("**売上税", , iRow).Value = CDec(PI_row("URI_ZEI"))
                                    End If
                                Else
                                    '売上税
                                    .Cell("**売上税", , iRow).Attr.Format = "#,##0"
                                    .Cell("**売上税", , iRow).Value = PI_row("URI_ZEI")

                                    '売上金額
                                    .Cell("**売上金額", , iRow).Attr.Format = "#,##0"
                                    .Cell("**売上金額", , iRow).Value = CDec(PI_row("URI_KIN"))
                                End If
                        End Select
                    End If

                    '税込額
                    If MDL_LU31_Main.m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Hanasu Then
                        ' The tax-included amount adds URI_ZEIOFF to the bulk tax under Hanasu, or
                        ' to the line tax otherwise; for example, 1,000 plus 100 prints 1,100.
                        .Cell("**税込額", , iRow).Attr.Format = "#,##0"
                        .Cell("**税込額", , iRow).Value = CDec(PI_row("URI_ZEIOFF")) + CDec(PI_row("URI_IKKATUZEI"))
                    Else
                        .Cell("**税込額", , iRow).Attr.Format = "#,##0"
                        .Cell("**税込額", , iRow).Value = CDec(PI_row("URI_ZEIOFF")) + CDec(PI_row("URI_ZEI"))

                    End If

                    ' Appears only for credit slips (Kake, read from m_denKei rather than the row)
                    ' and only when KESI_TAISYO minus KESI_KIN is non-zero; for example, 5,000
                    ' minus 3,000 prints 2,000.
                    If Me.m_denKei.Genkake_Fl = FKDef.genmGenKakeFl.Kake AndAlso CDec(PI_row("KESI_TAISYO")) - CDec(PI_row("KESI_KIN")) <> 0 Then
                        '未消込額
                        .Cell("**未消込額", , iRow).Attr.Format = "#,##0"
                        .Cell("**未消込額", , iRow).Value = CDec(PI_row("KESI_TAISYO")) - CDec(PI_row("KESI_KIN"))
                    End If

                Else
                    ' The date repeats on the slip's first line or on the first row after a page
                    ' break made by this call, while the slip number below repeats when iRow is 0.
                    If Me.m_denKei.LineSu = 1 Or blnNewPage Then
                        '伝票日付 0行目の時は必ず
                        .Cell("**伝票日付", , iRow).Value = Com06.Com06_DayFmt(PI_row("DEN_YMD"))
                    End If
                    '行No
                    .Cell("**行No", , iRow).Value = CStr(PI_row("LINE_NO"))
                    '商品コード
                    .Cell("**商品コード", , iRow).Value = CStr(PI_row("HIN_CD"))
                    '規格・型番
                    .Cell("**規格・型番", , iRow).Value = CStr(PI_row("KIKAKU"))
                    '伝区
                    .Cell("**伝区", , iRow).Value = CStr(PI_row("DENKU_RM"))
                    If Me.m_denKei.LineSu = 1 Or iRow = 0 Then
                        '伝票No 0行目の時は必ず
                        .Cell("**伝票No", , iRow).Value = CStr(PI_row("DEN_NO"))
                    End If
                    '品名
                    .Cell("**品名", , iRow).Value = CStr(PI_row("HIN_NM1"))

                    '入金額
                    .Cell("**入金額", , iRow).Attr.Format = "#,##0"
                    ' Written as stored; the subtotal row instead negates the accumulated
                    ' UriNykKin.
                    .Cell("**入金額", , iRow).Value = PI_row("NYK_KIN")

                    '備考
                    .Cell("**備考", , iRow).Value = CStr(PI_row("BIKOU"))
                End If

                ' The running receivable balance is printed only in per-line mode (DenKei Meisai)
                ' and only on rows whose LAST_LINE is "1".
                If MDL_LU31_Main.m_Joken.DenKei = DenpyoKei.Meisai Then
                    If CStr(PI_row("LAST_LINE")) = "1" Then
                        '最終行の時は残高売掛をセット
                        If CInt(PI_row("GENKAKE_FL")) = 1 Then
                            '現掛けの時の元データの残高を出すための仮置き
                            If MDL_LU31_Main.m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Hanasu Then
                                decTmpZan = CDec(PI_row("URI_ZEIOFF")) + CDec(PI_row("URI_IKKATUZEI"))
                            Else
                                decTmpZan = CDec(PI_row("URI_ZEIOFF")) + CDec(PI_row("URI_ZEI"))
                            End If
                        End If
                        '残高_売掛
                        .Cell("**残高_売掛", , iRow).Attr.Format = "#,##0"
                        ' URIK_FUGO picks the sign: 1 adds decTmpZan and NYK_KIN to start balance
                        ' + sales + payments, -1 subtracts them, and any other value prints the
                        ' start balance alone. For example, 10,000 + 5,000 + (-3,000) with both
                        ' row values 0 gives 12,000.
                        If CInt(PI_row("URIK_FUGO")) = 1 Then
                            .Cell("**残高_売掛", , iRow).Value = Me.m_denKei.UriStartZan + Me.m_denKei.UriZeikomi + Me.m_denKei.UriNykKin + decTmpZan + CDec(PI_row("NYK_KIN"))
                        ElseIf CInt(PI_row("URIK_FUGO")) = -1 Then
                            .Cell("**残高_売掛", , iRow).Value = Me.m_denKei.UriStartZan + Me.m_denKei.UriZeikomi + Me.m_denKei.UriNykKin - decTmpZan - CDec(PI_row("NYK_KIN"))
                        Else
                            .Cell("**残高_売掛", , iRow).Value = Me.m_denKei.UriStartZan
                        End If

                    End If
                End If
            End With

            ' If drawing the rules fails, the function returns -255 before the row counter
            ' advances.
            If PrintKeisen() < 0 Then Exit Function
            '行カウンタ＆ワークシートカウンタインクリメント
            Me.m_xlsOutRowCount += Me.m_Design_Rows

            PrintRowMeisai = 0 '正常終了
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names the class and the
            ' method where the error was caught.
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try

    End Function

    '計行印刷
    Private Function PrintRowKei(ByVal PI_AllKei As Boolean, ByRef PO_ErrMsg As String) As Integer
        Dim iRow As Integer     'ワークシート行
        ' KeiStruct is a structure, so this assignment copies m_tokKei or m_denKei and the fields
        ' are only read from the copy.
        Dim kei As KeiStruct
        PrintRowKei = -255
        Try
            PO_ErrMsg = ""
            With Me.XlsxReport1
                ' Same page-full check as for detail rows, but no flag is kept because the
                ' subtotal row repeats no header cells.
                If Me.m_xlsOutRowCount >= C_DSN_MAISAI_CNT * Me.m_Design_Rows Then
                    Call MakeNewPage(False, PO_ErrMsg) '改ページ
                End If
                iRow = Me.m_xlsOutRowCount
                ' True prints the customer total from m_tokKei; False prints the current slip
                ' total from m_denKei.
                If PI_AllKei Then
                    kei = Me.m_tokKei
                Else
                    kei = Me.m_denKei
                End If

                ' Tax, reconciliation date and amount columns apply to customer totals and to
                ' sales slips (DataType "5"); payment slips skip them.
                If PI_AllKei Or kei.DataType = "5" Then
                    ' Nasi writes no tax cell. DenUti writes the tax sum as text in parentheses,
                    ' so 120 + 30 gives "(150)". Other modes write the formatted sum as text.
                    If kei.TaxProcFl = FKDef.genmTaxProcFl.Nasi Then
                        '外税の時は何もしない
                    ElseIf kei.TaxProcFl = FKDef.genmTaxProcFl.DenUti Then
                        .Cell("**売上税", , iRow).Value = "(" + Format(kei.UriZei + kei.GenZei, "#,##0") + ")"
                    Else
                        '売上税
                        .Cell("**売上税", , iRow).Attr.Format = "#,##0"
                        .Cell("**売上税", , iRow).Value = Format(kei.UriZei + kei.GenZei, "#,##0")
                    End If
                    '消込入金日
                    If kei.ExistOtherKesiYmd Then
                        .Cell("**消込入金日", , iRow).Value = Com06.Com06_DayFmt(kei.KesiYmd) + "他"
                    Else
                        .Cell("**消込入金日", , iRow).Value = Com06.Com06_DayFmt(kei.KesiYmd)
                    End If
                End If

                .Cell("**品名", , iRow).Value = "＊　" & kei.KeiNm & "計　＊"
                If PI_AllKei Then
                    .Cell("**品名", , iRow).Value = "＊　" & kei.KeiNm & "計　＊"
                Else
                    .Cell("**品名", , iRow).Value = "＊　" & kei.KeiNm & " (" & kei.DenNo & ")計　＊"
                End If

                If PI_AllKei Or kei.DataType = "5" Then
                    ' Slip-unit tax totals print the tax-included sales (credit plus cash); other
                    ' modes print the tax-excluded sum.
                    If kei.TaxProcFl = FKDef.genmTaxProcFl.DenUti Then
                        '売上金額
                        .Cell("**売上金額", , iRow).Attr.Format = "#,##0"
                        .Cell("**売上金額", , iRow).Value = kei.UriZeikomi + kei.GenZeikomi
                    Else
                        '売上金額
                        .Cell("**売上金額", , iRow).Attr.Format = "#,##0"
                        .Cell("**売上金額", , iRow).Value = kei.UriZeiOff + kei.GenZeiOff
                    End If

                    '【消込】 未消込額
                    If kei.MiKesiKin <> 0 Then
                        .Cell("**未消込額", , iRow).Attr.Format = "#,##0"
                        .Cell("**未消込額", , iRow).Value = kei.MiKesiKin
                    End If

                    '税込額
                    .Cell("**税込額", , iRow).Attr.Format = "#,##0"
                    ' Rebuilt from the tax-excluded amounts and taxes of credit and cash sales
                    ' rather than taken from UriZeikomi.
                    .Cell("**税込額", , iRow).Value = (kei.UriZeiOff + kei.GenZeiOff) + (kei.UriZei + kei.GenZei)

                End If

                ' Shown for customer totals and DataType "6" slips, with the sign of the
                ' accumulated UriNykKin flipped, so -3,000 prints 3,000.
                If PI_AllKei Or kei.DataType = "6" Then
                    '入金額
                    .Cell("**入金額", , iRow).Attr.Format = "#,##0"
                    .Cell("**入金額", , iRow).Value = kei.UriNykKin * -1
                End If

                '残高_売掛
                .Cell("**残高_売掛", , iRow).Attr.Format = "#,##0"
                ' Start balance plus tax-included credit sales plus UriNykKin as stored; for
                ' example, 10,000 + 5,000 + (-3,000) gives 12,000.
                .Cell("**残高_売掛", , iRow).Value = kei.UriStartZan + kei.UriZeikomi + kei.UriNykKin

                '得意先計の場合、改ページの判断に使うだけの行なので仮に太字にしておきます。
                If PI_AllKei Then
                    Dim row As Integer
                    ' The bold range starts at m_Design_StartRow + offset - 1 and spans
                    ' m_Design_Rows rows across columns 1 to m_Design_Cols; with start 5, offset 4
                    ' and 2 rows, it covers rows 8 to 9.
                    row = Me.m_Design_StartRow + Me.m_xlsOutRowCount - 1
                    .Pos(1, row, Me.m_Design_Cols, row + (Me.m_Design_Rows - 1)).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold
                End If
            End With

            If PrintKeisen() < 0 Then Exit Function
            '行カウンタ＆ワークシートカウンタインクリメント
            Me.m_xlsOutRowCount += Me.m_Design_Rows

            PrintRowKei = 0 '正常終了
        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try

    End Function

    '繰越
    Private Function PrintRowKurikosi(ByRef PO_ErrMsg As String) As Integer
        Dim iRow As Integer     'ワークシート行

        ' No page-full check is made here, so the row is written at the current offset as it
        ' stands.
        PrintRowKurikosi = -255
        Try
            PO_ErrMsg = ""
            With Me.XlsxReport1
                iRow = Me.m_xlsOutRowCount
                '品名
                .Cell("**品名", , iRow).Value = "　　　　　　　　　　　　　　【繰越】"
                '残高_売掛
                .Cell("**残高_売掛", , iRow).Attr.Format = "#,##0"
                ' The carried-forward balance is the customer's opening balance, the same
                ' UriStartZan that all balance sums start from.
                .Cell("**残高_売掛", , iRow).Value = Me.m_tokKei.UriStartZan

            End With

            If PrintKeisen() < 0 Then Exit Function
            '行カウンタ＆ワークシートカウンタインクリメント
            Me.m_xlsOutRowCount += Me.m_Design_Rows

            PrintRowKurikosi = 0 '正常終了
        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try

    End Function

    '設定ファイル読込

    Private Function ReadIni() As Integer
        ' Holds an error text; the Finally block shows it only when non-empty, so a normal run
        ' displays nothing.
        Dim buf As String = ""
        Dim info As String = ""
        ReadIni = -255
        Try
            ' Set only when the key is read; otherwise ZeiSyutuHou keeps its previous value, and
            ' info is reused by every later read.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ZeiSyutuHou", info) = 0 Then
                MDL_LU31_Main.m_Joken.ZeiSyutuHou = info
            End If
            ' Each exclusion flag becomes True only when the key is read and equals "1"; a missing
            ' key or any other value resets it to False.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", info) = 0 And info = "1" Then
                MDL_LU31_Main.m_Joken.Jogai_Hassei0 = True
            Else
                MDL_LU31_Main.m_Joken.Jogai_Hassei0 = False
            End If
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_StartZan0", info) = 0 And info = "1" Then
                MDL_LU31_Main.m_Joken.Jogai_StartZan0 = True
            Else
                MDL_LU31_Main.m_Joken.Jogai_StartZan0 = False
            End If
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_EndZan0", info) = 0 And info = "1" Then
                MDL_LU31_Main.m_Joken.Jogai_EndZan0 = True
            Else
                MDL_LU31_Main.m_Joken.Jogai_EndZan0 = False
            End If
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_All0", info) = 0 And info = "1" Then
                MDL_LU31_Main.m_Joken.Jogai_All0 = True
            Else
                MDL_LU31_Main.m_Joken.Jogai_All0 = False
            End If
            ' DenKei and Jisya fall back to Both and Ari when the key cannot be read, unlike
            ' ZeiSyutuHou.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "DenKei", info) = 0 Then
                MDL_LU31_Main.m_Joken.DenKei = info
            Else
                MDL_LU31_Main.m_Joken.DenKei = DenpyoKei.Both
            End If
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jisya", info) = 0 Then
                MDL_LU31_Main.m_Joken.Jisya = info
            Else
                MDL_LU31_Main.m_Joken.Jisya = JisyaSyuturyoku.Ari
            End If
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "chkKesikomi", info) = 0 And info = "1" Then
                MDL_LU31_Main.m_Joken.chkKesikomi = True
            Else
                MDL_LU31_Main.m_Joken.chkKesikomi = False
            End If

            ReadIni = 0 '正常終了
        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            buf = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If buf <> "" Then
                MessageBox.Show(buf, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    '設定ファイル書込
    Private Function WriteIni() As Integer
        Dim buf As String = ""
        WriteIni = -255
        Try
            ' Stores the combo box's selected index from the form rather than from m_Joken;
            ' ReadIni later assigns this stored value directly to ZeiSyutuHou.
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ZeiSyutuHou", Me.cboZeiSyutuHou.SelectedIndex)

            ' Flags are written as "1" or "0", the form ReadIni tests for.
            If MDL_LU31_Main.m_Joken.Jogai_Hassei0 Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", "0")
            End If
            If MDL_LU31_Main.m_Joken.Jogai_StartZan0 Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_StartZan0", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_StartZan0", "0")
            End If
            If MDL_LU31_Main.m_Joken.Jogai_EndZan0 Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_EndZan0", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_EndZan0", "0")
            End If
            If MDL_LU31_Main.m_Joken.Jogai_All0 Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_All0", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_All0", "0")
            End If
            ' DenKei and Jisya are written as their values, which ReadIni reads back into the same
            ' fields.
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "DenKei", MDL_LU31_Main.m_Joken.DenKei)
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jisya", MDL_LU31_Main.m_Joken.Jisya)
            If MDL_LU31_Main.m_Joken.chkKesikomi Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "chkKesikomi", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "chkKesikomi", "0")
            End If
            WriteIni = 0  '正常終了

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            buf = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            ' Errors are shown to the user here rather than returned; the caller sees only the
            ' -255 result.
            If buf <> "" Then
                MessageBox.Show(buf, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    Partial Public Structure KeiStruct
        ''' <summary>
        ''' Compared with "5" for sales and "6" for payments when PrintRowKei decides which columns
        ''' to print.
        ''' </summary>
        Public DataType As String           '明細＆入金のチェック用
        Public TaxProcFl As FKDef.genmTaxProcFl
        Public DataNo As Integer           '１．伝票
        Public DenNo As Integer           '２．伝票No
        Public KeiNm As String            'ブレーク項目 伝票No計の印字用
        Public SeqskCd As String
        Public SeqskRm As String
        Public TokskNm1 As String
        Public TokskNm2 As String
        ''' <summary>
        ''' The Uri fields total credit sales and the Gen fields cash sales; PrintRowKei adds each
        ''' pair for the tax, amount and tax-included columns.
        ''' </summary>
        Public UriZei As Decimal      '売上税
        Public UriKin As Decimal      '売上金額
        Public UriZeiOff As Decimal      '売上金額(外税)
        Public UriZeikomi As Decimal      '売上金額(税込)
        Public GenZei As Decimal      '現金売消費税
        Public GenKin As Decimal      '現金売金額
        Public GenZeiOff As Decimal      '現金売額(外税)
        Public GenZeikomi As Decimal      '現金売税込
        ''' <summary>
        ''' Passed to Com06_DayFmt as is; when ExistOtherKesiYmd is True, "他" is appended after the
        ''' date.
        ''' </summary>
        Public KesiYmd As String           '消込日
        Public ExistOtherKesiYmd As Boolean '消し込み日に複数日が入っているか True:はい
        Public MiKesiKin As Decimal         '未消込額
        ''' <summary>
        ''' Added as stored to every balance sum and negated for the payment column of the subtotal
        ''' row.
        ''' </summary>
        Public UriNykKin As Decimal      '売掛入金額
        ''' <summary>
        ''' The opening balance that the carried-forward row prints and that every balance sum
        ''' starts from.
        ''' </summary>
        Public UriStartZan As Decimal
        Public UriCurrentZan As Decimal    '取得中の表示用残高
        ''' <summary>
        ''' Compared with genmGenKakeFl.Kake to decide whether detail rows show the unreconciled
        ''' amount.
        ''' </summary>
        Public Genkake_Fl As Integer
        ''' <summary>
        ''' Incremented for each detail row; the value 1 marks the slip's first printed line.
        ''' </summary>
        Public LineSu As Integer
    End Structure

End Class
