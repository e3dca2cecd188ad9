' Post-processes a sales detail DataTable for display. Key codes are normalised and date keys are
' formatted in place, gross profit and its rate are added to each row, and subtotal and grand
' total rows are built with GoukeiStruct accumulators. SetOtherValue and SetOtherValue_Zei run the
' same single pass; the Zei variant differs in its date key list, its progress reporting and the
' amount columns it writes into totals rows. Both remove ZEIOFF before appending totals, so the
' positional Rows.Add values must match the remaining column order. The Utiwake functions fill
' category names from a numeric code, and each function returns -255 unless it completes.
Option Strict Off
Option Explicit On

Partial Module CellDefinitions

    ' ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '''　各処理
    Private Function SetOtherValue(ByRef PO_dt As DataTable, ByRef PO_ErrMsg As String) As Integer
        ' Walks the rows once. When the level 1 or level 2 key changes, it inserts the finished
        ' subtotal of the previous group just above the current row, so subtotal rows sit between
        ' groups; the last group's subtotals and the grand total are appended after the loop.
        Dim wDrCf As DataRow
        Dim wIntCnt As Integer

        ' wGoukeiKey1 totals the current KEY1 group, wGoukeiKey2 the current KEY1+KEY2 group, and
        ' wGoukeiKey3 every data row for the grand total.
        Dim wGoukeiKey1 As New GoukeiStruct     ' 計データ用変数
        Dim wGoukeiKey2 As New GoukeiStruct     ' 計データ用変数
        Dim wGoukeiKey3 As New GoukeiStruct     ' 計データ用変数

        ' Stays -255 on cancel or exception; only a full run sets 0.
        SetOtherValue = -255

        Try

            wGoukeiKey3.Initialize("", "", "", "", "", "")
            wGoukeiKey1.Initialize("", "", "", "", "", "")
            wGoukeiKey2.Initialize("", "", "", "", "", "")

            ' Progress is set from the row count before any subtotal rows are inserted; each data
            ' row then calls CountUp once.
            m_frmSyori.SetBarValue(PO_dt.Rows.Count, 0, 0)

            ' 項目を追加してセット
            PO_dt.Columns.Add("ARARI", Type.GetType("System.Decimal"))
            ' New columns are appended at the end, so ARARI and ARARI_RITU line up with the last
            ' two values of the positional Rows.Add calls after ZEIOFF is removed.
            PO_dt.Columns.Add("ARARI_RITU", Type.GetType("System.String"))

            wIntCnt = 0
            ' Rows.Count is reread on each pass because subtotal rows are inserted while
            ' iterating.
            While (wIntCnt < PO_dt.Rows.Count)
                wDrCf = PO_dt.Rows(wIntCnt)

                '■キーコードがブランクの時はスペース１バイトを編集する
                '20231016MOD 売上明細ﾌﾘｰ帳票作成
                If CStr(wDrCf("KEY1_CD")) = "" Then
                    ' Empty codes become one space before formatting and grouping, and the later
                    ' Trim checks still treat them as empty.
                    wDrCf("KEY1_CD") = " "
                End If
                '20231016MOD 売上明細ﾌﾘｰ帳票作成
                If CStr(wDrCf("KEY2_CD")) = "" Then
                    wDrCf("KEY2_CD") = " "
                End If
                '20231016MOD 売上明細ﾌﾘｰ帳票作成
                If CStr(wDrCf("KEY3_CD")) = "" Then
                    wDrCf("KEY3_CD") = " "
                End If

                For wIntA As Integer = 1 To 3
                    ' Date-type keys are reformatted in place through the Com06 helpers. This
                    ' happens before the grouping comparison, so groups are compared on the
                    ' formatted text.
                    If m_Joken.Key(wIntA) = "売上日" _
                        OrElse m_Joken.Key(wIntA) = "請求締日" _
                        OrElse m_Joken.Key(wIntA) = "配達日" _
                        OrElse m_Joken.Key(wIntA) = "返却日" _
                        OrElse m_Joken.Key(wIntA) = "期間FROM" _
                        OrElse m_Joken.Key(wIntA) = "期間TO" Then

                        If wDrCf("KEY" & wIntA & "_CD").ToString.Trim = "" Then
                            wDrCf("KEY" & wIntA & "_CD") = " "
                        Else
                            wDrCf("KEY" & wIntA & "_CD") = Com06.Com06_DayFmt(Com06.Com06_99toDD(wDrCf("KEY" & wIntA & "_CD").ToString))
                        End If

                    ElseIf m_Joken.Key(wIntA) = "売上年月" Then

                        If wDrCf("KEY" & wIntA & "_CD").ToString.Trim = "" Then
                            wDrCf("KEY" & wIntA & "_CD") = " "
                        Else
                            ' Year-month keys need at least six characters: the first four are
                            ' followed by 年, and characters five and six by 月. A shorter value
                            ' throws and is reported through the Catch.
                            wDrCf("KEY" & wIntA & "_CD") = CStr(wDrCf("KEY" & wIntA & "_CD")).Substring(0, 4) & "年" & CStr(wDrCf("KEY" & wIntA & "_CD")).Substring(4, 2) & "月"
                        End If

                    End If
                Next

                '粗利金額算出
                wDrCf("ARARI") = CDec(wDrCf("ZEIOFF")) - CDec(wDrCf("GENKA"))

                ' The rate uses the same ZEIOFF and GENKA as ARARI, so it is that margin taken
                ' over ZEIOFF.
                wDrCf("ARARI_RITU") = CalcArariRituStr(CDec(wDrCf("ZEIOFF")), CDec(wDrCf("GENKA")))

                ' Level 2 subtotals exist only when a third key is chosen and the second subtotal
                ' switch is on. A change in either KEY1 (trimmed) or KEY2 closes the group.
                If m_Joken.Key(3) <> "" AndAlso m_Joken.GokeiOn(2) = True Then

                    If CStr(wDrCf("KEY1_CD")).Trim <> wGoukeiKey2.Key1Cd _
                        Or CStr(wDrCf("KEY2_CD")) <> wGoukeiKey2.Key2Cd Then

                        ' The first row has no previous group, so nothing is inserted for it.
                        If wIntCnt <> 0 Then
                            Dim wDrCfNew As DataRow

                            wDrCfNew = PO_dt.NewRow()

                            wGoukeiKey2.SetDataRow(2, wDrCfNew)
                            ' InsertAt puts the subtotal at the current index and pushes the
                            ' current row down one; the increment keeps wIntCnt on the row being
                            ' processed. For example, with the current row at 5, the subtotal goes
                            ' to 5, the row moves to 6, and wIntCnt becomes 6.
                            PO_dt.Rows.InsertAt(wDrCfNew, wIntCnt)

                            wIntCnt = wIntCnt + 1
                        End If

                        ' Restarts the accumulator with the new row's keys; SetValueFromDataRow
                        ' below then counts this row as the first of the group.
                        wGoukeiKey2.Initialize(CStr(wDrCf("KEY1_CD")).Trim, CStr(wDrCf("KEY1_NM")), CStr(wDrCf("KEY2_CD")), CStr(wDrCf("KEY2_NM")), "", "")
                    End If

                    ' Adds the current row's amounts to the level 2 accumulator, whether or not
                    ' the group has just changed.
                    wGoukeiKey2.SetValueFromDataRow(wDrCf)
                End If

                ' Level 1 is handled after level 2. When both groups end on the same row, the
                ' level 2 subtotal is inserted first and the level 1 subtotal lands between it and
                ' the current row.
                If m_Joken.Key(2) <> "" AndAlso m_Joken.GokeiOn(1) = True Then
                    ' KEY1 is compared trimmed against the trimmed code stored by Initialize, so
                    ' trailing spaces do not split a group.
                    If CStr(wDrCf("KEY1_CD")).Trim <> wGoukeiKey1.Key1Cd Then

                        If wIntCnt <> 0 Then
                            Dim wDrCfNew As DataRow

                            wDrCfNew = PO_dt.NewRow()

                            wGoukeiKey1.SetDataRow(1, wDrCfNew)
                            PO_dt.Rows.InsertAt(wDrCfNew, wIntCnt)

                            wIntCnt = wIntCnt + 1
                        End If

                        wGoukeiKey1.Initialize(CStr(wDrCf("KEY1_CD")).Trim, CStr(wDrCf("KEY1_NM")), "", "", "", "")
                    End If

                    wGoukeiKey1.SetValueFromDataRow(wDrCf)
                End If

                ' The grand total takes every data row regardless of grouping; inserted subtotal
                ' rows are never read here because wIntCnt moves past them.
                wGoukeiKey3.SetValueFromDataRow(wDrCf)

                wIntCnt = wIntCnt + 1
                ' CountUp runs once per data row only, not for inserted subtotal rows.
                m_frmSyori.CountUp(0)

                ' DoEvents lets the cancel button be handled while the loop runs.
                Application.DoEvents()

                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    ' Exit Function inside Try still runs Finally, so the cancel message is shown
                    ' and the result stays -255.
                    Exit Function
                End If
            End While

            ' ZEIOFF is dropped before the positional Rows.Add calls below, which depend on the
            ' remaining column order.
            PO_dt.Columns.Remove("ZEIOFF")

            ' Closes the last open groups, level 2 first and then level 1, matching the order used
            ' inside the loop. These rows are appended even when the table had no data rows.
            If m_Joken.Key(3) <> "" AndAlso m_Joken.GokeiOn(2) = True Then
                ' A leading 1 marks a subtotal row and 0 the grand total. Gross profit is
                ' recomputed from the accumulated ZEIOFF and GENKA rather than summed from the
                ' rows.
                PO_dt.Rows.Add(1, wGoukeiKey2.Key1Cd, wGoukeiKey2.Key1Nm, wGoukeiKey2.Key2Cd, "計", "", "", _
                                wGoukeiKey2.Sur, wGoukeiKey2.NormalKin, wGoukeiKey2.KihonKin,
                  wGoukeiKey2.Kin, wGoukeiKey2.Genka, wGoukeiKey2.Zeioff - wGoukeiKey2.Genka, _
                  CalcArariRituStr(wGoukeiKey2.Zeioff, wGoukeiKey2.Genka))
            End If

            If m_Joken.Key(2) <> "" AndAlso m_Joken.GokeiOn(1) = True Then
                ' The level 1 subtotal puts 計 in the KEY1 name position and leaves the KEY2 fields
                ' empty.
                PO_dt.Rows.Add(1, wGoukeiKey1.Key1Cd, "計", "", "", "", "", _
                                wGoukeiKey1.Sur, wGoukeiKey1.NormalKin, wGoukeiKey1.KihonKin,
                  wGoukeiKey1.Kin, wGoukeiKey1.Genka, wGoukeiKey1.Zeioff - wGoukeiKey1.Genka, _
                  CalcArariRituStr(wGoukeiKey1.Zeioff, wGoukeiKey1.Genka))
            End If

            ' The grand total label wraps gstrKaiRyk in ＊ and 計＊.
            PO_dt.Rows.Add(0, "＊" & gstrKaiRyk & "計＊", "", "", "", "", "", _
                           wGoukeiKey3.Sur, wGoukeiKey3.NormalKin, wGoukeiKey3.KihonKin,
                           wGoukeiKey3.Kin, wGoukeiKey3.Genka, wGoukeiKey3.Zeioff - wGoukeiKey3.Genka,
                          CalcArariRituStr(wGoukeiKey3.Zeioff, wGoukeiKey3.Genka))


            SetOtherValue = 0

        Catch ex As Exception

            ' A StackTrace taken inside this method has this method at frame 0, so the message
            ' names the failing function and its declaring type.
            Dim wStackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & wStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf _
                        & wStackFrame.GetMethod().Name

        Finally

            ' Finally shows whatever PO_ErrMsg holds, including a value present on entry, so
            ' callers should pass it empty.
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, "売上明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Exit Function
    End Function
    ''' <summary>
    ''' Runs the same pass as SetOtherValue for the tax-exclusive layout. 開始日 is also treated as a
    ''' date key, progress is set from the live row count on every row, and totals rows carry Kin,
    ''' Zei and Genka instead of NormalKin and KihonKin.
    ''' </summary>
    Private Function SetOtherValue_Zei(ByRef PO_dt As DataTable, ByRef PO_ErrMsg As String) As Integer
        '////税抜時///////////////////////////////
        Dim wDrCf As DataRow
        Dim wIntCnt As Integer

        Dim wGoukeiKey1 As New GoukeiStruct     ' 計データ用変数
        Dim wGoukeiKey2 As New GoukeiStruct     ' 計データ用変数
        Dim wGoukeiKey3 As New GoukeiStruct     ' 計データ用変数

        SetOtherValue_Zei = -255

        Try

            wGoukeiKey3.Initialize("", "", "", "", "", "")
            wGoukeiKey1.Initialize("", "", "", "", "", "")
            wGoukeiKey2.Initialize("", "", "", "", "", "")

            ' 項目を追加してセット
            PO_dt.Columns.Add("ARARI", Type.GetType("System.Decimal"))
            PO_dt.Columns.Add("ARARI_RITU", Type.GetType("System.String"))

            wIntCnt = 0
            While (wIntCnt < PO_dt.Rows.Count)
                wDrCf = PO_dt.Rows(wIntCnt)

                '■キーコードがブランクの時はスペース１バイトを編集する
                '20231016MOD 売上明細ﾌﾘｰ帳票作成
                If CStr(wDrCf("KEY1_CD")) = "" Then
                    wDrCf("KEY1_CD") = " "
                End If
                '20231016MOD 売上明細ﾌﾘｰ帳票作成
                If CStr(wDrCf("KEY2_CD")) = "" Then
                    wDrCf("KEY2_CD") = " "
                End If
                '20231016MOD 売上明細ﾌﾘｰ帳票作成
                If CStr(wDrCf("KEY3_CD")) = "" Then
                    wDrCf("KEY3_CD") = " "
                End If

                For wIntA As Integer = 1 To 3
                    If m_Joken.Key(wIntA) = "売上日" _
                        OrElse m_Joken.Key(wIntA) = "請求締日" _
                        OrElse m_Joken.Key(wIntA) = "配達日" _
                        OrElse m_Joken.Key(wIntA) = "開始日" _
                        OrElse m_Joken.Key(wIntA) = "返却日" _
                        OrElse m_Joken.Key(wIntA) = "期間FROM" _
                        OrElse m_Joken.Key(wIntA) = "期間TO" Then

                        If wDrCf("KEY" & wIntA & "_CD").ToString.Trim = "" Then
                            wDrCf("KEY" & wIntA & "_CD") = " "
                        Else
                            wDrCf("KEY" & wIntA & "_CD") = Com06.Com06_DayFmt(Com06.Com06_99toDD(wDrCf("KEY" & wIntA & "_CD").ToString))
                        End If

                    ElseIf m_Joken.Key(wIntA) = "売上年月" Then

                        If wDrCf("KEY" & wIntA & "_CD").ToString.Trim = "" Then
                            wDrCf("KEY" & wIntA & "_CD") = " "
                        Else
                            wDrCf("KEY" & wIntA & "_CD") = CStr(wDrCf("KEY" & wIntA & "_CD")).Substring(0, 4) & "年" & CStr(wDrCf("KEY" & wIntA & "_CD")).Substring(4, 2) & "月"
                        End If

                    End If
                Next

                '粗利金額算出
                wDrCf("ARARI") = CDec(wDrCf("ZEIOFF")) - CDec(wDrCf("GENKA"))

                wDrCf("ARARI_RITU") = CalcArariRituStr(CDec(wDrCf("ZEIOFF")), CDec(wDrCf("GENKA")))

                If m_Joken.Key(3) <> "" AndAlso m_Joken.GokeiOn(2) = True Then

                    If CStr(wDrCf("KEY1_CD")).Trim <> wGoukeiKey2.Key1Cd _
                        Or CStr(wDrCf("KEY2_CD")) <> wGoukeiKey2.Key2Cd Then

                        If wIntCnt <> 0 Then
                            Dim wDrCfNew As DataRow

                            wDrCfNew = PO_dt.NewRow()

                            wGoukeiKey2.SetDataRow(2, wDrCfNew)
                            PO_dt.Rows.InsertAt(wDrCfNew, wIntCnt)

                            wIntCnt = wIntCnt + 1
                        End If

                        wGoukeiKey2.Initialize(CStr(wDrCf("KEY1_CD")).Trim, CStr(wDrCf("KEY1_NM")), CStr(wDrCf("KEY2_CD")), CStr(wDrCf("KEY2_NM")), "", "")
                    End If

                    wGoukeiKey2.SetValueFromDataRow(wDrCf)
                End If

                If m_Joken.Key(2) <> "" AndAlso m_Joken.GokeiOn(1) = True Then
                    If CStr(wDrCf("KEY1_CD")).Trim <> wGoukeiKey1.Key1Cd Then

                        If wIntCnt <> 0 Then
                            Dim wDrCfNew As DataRow

                            wDrCfNew = PO_dt.NewRow()

                            wGoukeiKey1.SetDataRow(1, wDrCfNew)
                            PO_dt.Rows.InsertAt(wDrCfNew, wIntCnt)

                            wIntCnt = wIntCnt + 1
                        End If

                        wGoukeiKey1.Initialize(CStr(wDrCf("KEY1_CD")).Trim, CStr(wDrCf("KEY1_NM")), "", "", "", "")
                    End If

                    wGoukeiKey1.SetValueFromDataRow(wDrCf)
                End If

                wGoukeiKey3.SetValueFromDataRow(wDrCf)

                wIntCnt = wIntCnt + 1
                ' The row count includes subtotal rows inserted so far, so the bar's maximum grows
                ' during the run.
                m_frmSyori.SetBarValue(PO_dt.Rows.Count, 0, wIntCnt)

                Application.DoEvents()

                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            End While

            PO_dt.Columns.Remove("ZEIOFF")

            If m_Joken.Key(3) <> "" And m_Joken.GokeiOn(2) = True Then
                ' These totals rows have one value fewer than in SetOtherValue, matching the
                ' tax-exclusive column set left after ZEIOFF is removed.
                PO_dt.Rows.Add(1, wGoukeiKey2.Key1Cd, wGoukeiKey2.Key1Nm, wGoukeiKey2.Key2Cd, "計", "", "", _
                               wGoukeiKey2.Sur, wGoukeiKey2.Kin, wGoukeiKey2.Zei, wGoukeiKey2.Genka, _
                               wGoukeiKey2.Zeioff - wGoukeiKey2.Genka, _
                               CalcArariRituStr(wGoukeiKey2.Zeioff, wGoukeiKey2.Genka))
            End If

            If m_Joken.Key(2) <> "" And m_Joken.GokeiOn(1) = True Then
                PO_dt.Rows.Add(1, wGoukeiKey1.Key1Cd, "計", "", "", "", "", _
                               wGoukeiKey1.Sur, wGoukeiKey1.Kin, wGoukeiKey1.Zei, wGoukeiKey1.Genka, _
                               wGoukeiKey1.Zeioff - wGoukeiKey1.Genka, _
                               CalcArariRituStr(wGoukeiKey1.Zeioff, wGoukeiKey1.Genka))
            End If

            PO_dt.Rows.Add(0, "＊" & gstrKaiRyk & "計＊", "", "", "", "", "", _
                           wGoukeiKey3.Sur, wGoukeiKey3.Kin, wGoukeiKey3.Zei, wGoukeiKey3.Genka, _
                           wGoukeiKey3.Zeioff - wGoukeiKey3.Genka, _
                            CalcArariRituStr(wGoukeiKey3.Zeioff, wGoukeiKey3.Genka))

            SetOtherValue_Zei = 0

        Catch ex As Exception

            Dim wStackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & wStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf _
                        & wStackFrame.GetMethod().Name

        Finally

            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, "売上明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Function

    ''' <summary>
    ''' Returns the gross profit rate as whole-percent text, and returns "" when ZEIOFF is zero so
    ''' there is no division by zero. For example, sales of 1000 and cost of 755 give 24.5 before
    ''' Com07 rounds to zero decimals in its Down mode; then "%" is appended.
    ''' </summary>
    Private Function CalcArariRituStr(ByVal PI_Zeioff As Decimal, ByRef PI_Genka As Decimal) As String

        If PI_Zeioff = 0 Then
            CalcArariRituStr = ""
        Else
            CalcArariRituStr = CStr(Com07.COM07_RoundDecimal( _
                                                CDbl(((PI_Zeioff - PI_Genka) / PI_Zeioff) * 100), 0, Com07.Com07_RoundKbn.Down, False)) _
                                                            & "%"
        End If

    End Function

    ''' <summary>
    ''' Fills HIN_SYU_UTIWAKE_FL_NM for every row from the numeric HIN_SYU_UTIWAKE_FL. Codes outside
    ''' the listed enum members get "", and a DBNull flag makes CInt throw, which is reported
    ''' through the Catch.
    ''' </summary>
    Private Function SetMeisai_UtiwakeNm(ByRef PO_dt As DataTable, ByRef PO_ErrMsg As String) As Integer
        Dim wDrCf As DataRow
        Dim wIntCnt As Integer
        SetMeisai_UtiwakeNm = -255

        Try
            For wIntCnt = 0 To PO_dt.Rows.Count - 1

                wDrCf = PO_dt.Rows(wIntCnt)
                Select Case CInt(wDrCf("HIN_SYU_UTIWAKE_FL"))
                    Case genmHinSyuUtiwakeFl.Rental
                        wDrCf("HIN_SYU_UTIWAKE_FL_NM") = "レンタル"
                    Case genmHinSyuUtiwakeFl.Kihon
                        wDrCf("HIN_SYU_UTIWAKE_FL_NM") = "基本料"
                    Case genmHinSyuUtiwakeFl.Untin
                        wDrCf("HIN_SYU_UTIWAKE_FL_NM") = "運賃"
                    Case genmHinSyuUtiwakeFl.Nenryo
                        wDrCf("HIN_SYU_UTIWAKE_FL_NM") = "燃料"
                    Case genmHinSyuUtiwakeFl.Hanbai
                        wDrCf("HIN_SYU_UTIWAKE_FL_NM") = "販売"
                    Case genmHinSyuUtiwakeFl.Seibi
                        wDrCf("HIN_SYU_UTIWAKE_FL_NM") = "整備"
                    Case genmHinSyuUtiwakeFl.Sonota
                        wDrCf("HIN_SYU_UTIWAKE_FL_NM") = "その他"

                    Case Else
                        wDrCf("HIN_SYU_UTIWAKE_FL_NM") = ""
                End Select
            Next wIntCnt

            SetMeisai_UtiwakeNm = 0

        Catch ex As Exception

            Dim wStackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & wStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf _
                        & wStackFrame.GetMethod().Name

        Finally
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, "売上明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Exit Function
    End Function

    ''' <summary>
    ''' For the totals layout, finds the first key slot (1, then 2, then 3) set to 内訳区分 and replaces
    ''' that slot's name column with the category name. If no slot matches, the table is left
    ''' unchanged and 0 is returned.
    ''' </summary>
    Private Function SetGokei_UtiwakeNm(ByRef PO_dt As DataTable, ByRef PO_ErrMsg As String) As Integer
        Dim wDrCf As DataRow
        Dim wIntCnt As Integer
        Dim wKey_CD As String = ""
        Dim wKey_NM As String = ""

        SetGokei_UtiwakeNm = -255

        Try
            If m_Joken.Key(1) = "内訳区分" Then
                wKey_CD = "KEY1_CD"
                wKey_NM = "KEY1_NM"
            ElseIf m_Joken.Key(2) = "内訳区分" Then
                wKey_CD = "KEY2_CD"
                wKey_NM = "KEY2_NM"
            ElseIf m_Joken.Key(3) = "内訳区分" Then
                wKey_CD = "KEY3_CD"
                wKey_NM = "KEY3_NM"
            End If
            If wKey_CD <> "" Then
                For wIntCnt = 0 To PO_dt.Rows.Count - 1

                    wDrCf = PO_dt.Rows(wIntCnt)

                    '2023/10/09 MOD NULLの場合は空白に変換
                    If wDrCf.IsNull(wKey_CD) = True Then
                        ' Null codes become "" in both columns, so the later string conversion
                        ' cannot fail on DBNull.
                        wDrCf(wKey_CD) = ""
                        wDrCf(wKey_NM) = ""
                    Else
                        ' Blank or space-only codes, such as the single space written by
                        ' SetOtherValue, get an empty name without attempting CInt.
                        If CStr(wDrCf(wKey_CD)).Trim = "" Then
                            wDrCf(wKey_NM) = ""
                        Else
                            ' Any other code must be numeric text; a non-numeric value makes CInt
                            ' throw, and the function returns -255.
                            Select Case CInt(wDrCf(wKey_CD))
                                Case genmHinSyuUtiwakeFl.Rental
                                    wDrCf(wKey_NM) = "レンタル"
                                Case genmHinSyuUtiwakeFl.Kihon
                                    wDrCf(wKey_NM) = "基本料"
                                Case genmHinSyuUtiwakeFl.Untin
                                    wDrCf(wKey_NM) = "運賃"
                                Case genmHinSyuUtiwakeFl.Nenryo
                                    wDrCf(wKey_NM) = "燃料"
                                Case genmHinSyuUtiwakeFl.Hanbai
                                    wDrCf(wKey_NM) = "販売"
                                Case genmHinSyuUtiwakeFl.Seibi
                                    wDrCf(wKey_NM) = "整備"
                                Case genmHinSyuUtiwakeFl.Sonota
                                    wDrCf(wKey_NM) = "その他"

                                Case Else
                                    wDrCf(wKey_NM) = ""
                            End Select
                        End If
                    End If
                Next wIntCnt
            End If

            SetGokei_UtiwakeNm = 0

        Catch ex As Exception

            Dim wStackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & wStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf _
                        & wStackFrame.GetMethod().Name

        Finally
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, "売上明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Exit Function
    End Function

End Module
