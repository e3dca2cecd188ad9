' Clears and recalculates the cells of one line in the spd1_Main spreadsheet after its product or
' warehouse entry changes. Each cell is addressed as PI_FirstRow plus the field's Dan offset in
' m_SpdInfo, with the field's Retu as the column. SpdInput_On_HinCd_Clear resets every
' product-dependent cell of the line to an empty or zero value, then re-applies cell states and,
' if asked, the totals. SpdInput_On_Souko reads the line, fetches a warehouse average unit cost
' through FK11, and for "C10" lines writes a signed cost into GENTANKA and hands off to
' SpdInput_On_GenTanka. Both collect any error text in wErrTitle and show it in a message box from
' their Finally block.
Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

#Region "定数"
    ' 当フォームのタイトル(orXmlID)
#End Region

#Region "(フォームレベル)メンバー変数"
#End Region


    '-------------------------
    ' スプレッドの入力後のイベントで使用する関数
    '-------------------------
#Region "SpdInput_On_HinCd_Clear"
    ' ■機能       : 「商品CD」項目が空白になった場合の処理を行う
    ' ■戻り値     :
    ' ■機能説明   :
    ' ■備考       :
    '
    ' ■履歴       :
    Private Sub SpdInput_On_HinCd_Clear(ByVal PI_FirstRow As Integer _
            , Optional ByVal PI_RefreshTotal As Boolean = True _
            , Optional ByVal PI_RefreshGenZaiko As Boolean = True _
        )
        ' Holds the error text to show; an empty string means nothing went wrong, and the Finally
        ' block only shows a message when it is non-empty.
        Dim wErrTitle As String = ""

        ' Any exception while clearing is caught and turned into a message box, so it never
        ' reaches the calling spreadsheet event.
        Try
            ' PI_FirstRow must be the first sheet row of the line's block, because each field's
            ' Dan is added to it to find the row that field sits on.
            With m_SpdInfo

                ' 商品名
                SpdComm.SetCellValue_String(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.HIN_NM1).Dan,
                    .Fld(fldId.HIN_NM1).Retu,
                    ""
                )

                ' 品名設定区分
                SpdComm.SetCellValue_String(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.KIKAKU).Dan,
                    .Fld(fldId.KIKAKU).Retu,
                    ""
                )

                ' 倉庫CD <有の場合に設定あり>
                If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                    ' The warehouse code and its name are cleared together so the pair stays
                    ' consistent; when gunyUSE_SOUKO is not Ari, both cells keep their values.
                    SpdComm.SetCellValue_String(
                        spd1_Main,
                        PI_FirstRow + .Fld(fldId.SOUKO_CD).Dan,
                        .Fld(fldId.SOUKO_CD).Retu,
                        ""
                    )

                    ' 倉庫名
                    SpdComm.SetCellValue_String(
                        spd1_Main,
                        PI_FirstRow + .Fld(fldId.SOUKO_RM).Dan,
                        .Fld(fldId.SOUKO_RM).Retu,
                        ""
                    )

                End If

                ' Numeric cells get 0 rather than an empty value, each through the setter that
                ' matches the cell's type (Decimal, Integer or Boolean); text cells get "".
                SpdComm.SetCellValue_Decimal(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.SUR).Dan,
                    .Fld(fldId.SUR).Retu,
                    0
                )

                SpdComm.SetCellValue_String(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.TANI_NM).Dan,
                    .Fld(fldId.TANI_NM).Retu,
                    ""
                )

                SpdComm.SetCellValue_String(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.HIN_SYU_CD).Dan,
                    .Fld(fldId.HIN_SYU_CD).Retu,
                    ""
                )

                SpdComm.SetCellValue_String(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.HIN_SYU_RM).Dan,
                    .Fld(fldId.HIN_SYU_RM).Retu,
                    ""
                )

                ' SpdInput_On_Souko casts this cell to FKDef.genmHinSyuBnr, so after clearing it
                ' reads back as the enum value 0.
                SpdComm.SetCellValue_Integer(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.HIN_SYU_BNR).Dan,
                    .Fld(fldId.HIN_SYU_BNR).Retu,
                    0
                )

                ' 納品日
                SpdComm.SetCellValue_Date(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.HENK_YMD).Dan,
                    .Fld(fldId.HENK_YMD).Retu,
                    ""
                )

                SpdComm.SetCellValue_String(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.HAIT_KBN_CD).Dan,
                    .Fld(fldId.HAIT_KBN_CD).Retu,
                    ""
                )

                SpdComm.SetCellValue_String(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.HAIT_KBN_NM).Dan,
                    .Fld(fldId.HAIT_KBN_NM).Retu,
                    ""
                )

                SpdComm.SetCellValue_Decimal(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.TUKISU).Dan,
                    .Fld(fldId.TUKISU).Retu,
                    0
                )

                SpdComm.SetCellValue_Decimal(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.NISSU).Dan,
                    .Fld(fldId.NISSU).Retu,
                    0
                )

                SpdComm.SetCellValue_Decimal(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.HOSYO_NISSU).Dan,
                    .Fld(fldId.HOSYO_NISSU).Retu,
                    0
                )

                ' Cost, price and amount cells and their KIHON_ counterparts are zeroed, so no
                ' figure from the previous product stays on the line.
                SpdComm.SetCellValue_Decimal(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.GENTANKA).Dan,
                    .Fld(fldId.GENTANKA).Retu,
                    0
                )

                SpdComm.SetCellValue_Decimal(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.GENKA).Dan,
                    .Fld(fldId.GENKA).Retu,
                    0
                )

                SpdComm.SetCellValue_Decimal(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.TANKA).Dan,
                    .Fld(fldId.TANKA).Retu,
                    0
                )

                SpdComm.SetCellValue_Decimal(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.KIN).Dan,
                    .Fld(fldId.KIN).Retu,
                    0
                )

                SpdComm.SetCellValue_Decimal(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.KIHON_GENTANKA).Dan,
                    .Fld(fldId.KIHON_GENTANKA).Retu,
                    0
                )

                SpdComm.SetCellValue_Decimal(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.KIHON_GENKA).Dan,
                    .Fld(fldId.KIHON_GENKA).Retu,
                    0
                )

                SpdComm.SetCellValue_Decimal(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.KIHON_TANKA).Dan,
                    .Fld(fldId.KIHON_TANKA).Retu,
                    0
                )

                SpdComm.SetCellValue_Decimal(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.KIHON_KIN).Dan,
                    .Fld(fldId.KIHON_KIN).Retu,
                    0
                )

                SpdComm.SetCellValue_String(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.SIRSK_CD).Dan,
                    .Fld(fldId.SIRSK_CD).Retu,
                    ""
                )

                SpdComm.SetCellValue_String(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.SIRSK_RM).Dan,
                    .Fld(fldId.SIRSK_RM).Retu,
                    ""
                )

                ' The tax code, its name and the rate in ZEIRIT are cleared as a group, so the
                ' line holds no tax data until a product fills them again.
                SpdComm.SetCellValue_String(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.KAZEI_CD).Dan,
                    .Fld(fldId.KAZEI_CD).Retu,
                    ""
                )

                SpdComm.SetCellValue_String(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.KAZEI_RM).Dan,
                    .Fld(fldId.KAZEI_RM).Retu,
                    ""
                )

                ' ZEIRIT is an Integer cell, and SpdInput_On_Souko reads it back with
                ' GetCellValue_Integer.
                SpdComm.SetCellValue_Integer(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.ZEIRIT).Dan,
                    .Fld(fldId.ZEIRIT).Retu,
                    0
                )

                SpdComm.SetCellValue_Decimal(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.ZEIOFF).Dan,
                    .Fld(fldId.ZEIOFF).Retu,
                    0
                )

                SpdComm.SetCellValue_Decimal(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.ZEI).Dan,
                    .Fld(fldId.ZEI).Retu,
                    0
                )

                SpdComm.SetCellValue_Decimal(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.KIHON_ZEIOFF).Dan,
                    .Fld(fldId.KIHON_ZEIOFF).Retu,
                    0
                )

                SpdComm.SetCellValue_Decimal(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.KIHON_ZEI).Dan,
                    .Fld(fldId.KIHON_ZEI).Retu,
                    0
                )

                SpdComm.SetCellValue_Integer(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.SET_OYAKO_FL).Dan,
                    .Fld(fldId.SET_OYAKO_FL).Retu,
                    0
                )

                ' The Hin_ cells hold per-line copies of product attributes; all of them are reset
                ' so that later handlers do not act on the previous product.
                SpdComm.SetCellValue_String(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.Hin_HIN_NM).Dan,
                    .Fld(fldId.Hin_HIN_NM).Retu,
                    ""
                )

                SpdComm.SetCellValue_String(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.Hin_JIGYOU_CD).Dan,
                    .Fld(fldId.Hin_JIGYOU_CD).Retu,
                    ""
                )

                SpdComm.SetCellValue_Decimal(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.Hin_TANI_JUR).Dan,
                    .Fld(fldId.Hin_TANI_JUR).Retu,
                    0
                )

                SpdComm.SetCellValue_Decimal(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.Hin_HGEN_TNK_NUKI_RENT).Dan,
                    .Fld(fldId.Hin_HGEN_TNK_NUKI_RENT).Retu,
                    0
                )

                SpdComm.SetCellValue_Decimal(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.Hin_HGEN_TNK_NUKI_HI).Dan,
                    .Fld(fldId.Hin_HGEN_TNK_NUKI_HI).Retu,
                    0
                )

                SpdComm.SetCellValue_Decimal(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.Hin_HGEN_TNK_NUKI_TUKI).Dan,
                    .Fld(fldId.Hin_HGEN_TNK_NUKI_TUKI).Retu,
                    0
                )

                SpdComm.SetCellValue_Decimal(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.Hin_HURI_TNK_NUKI_KIHON).Dan,
                    .Fld(fldId.Hin_HURI_TNK_NUKI_KIHON).Retu,
                    0
                )

                SpdComm.SetCellValue_Decimal(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.Hin_HGEN_TNK_NUKI_KIHON).Dan,
                    .Fld(fldId.Hin_HGEN_TNK_NUKI_KIHON).Retu,
                    0
                )

                SpdComm.SetCellValue_Decimal(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.Hin_MESSON_TNK_NUKI).Dan,
                    .Fld(fldId.Hin_MESSON_TNK_NUKI).Retu,
                    0
                )

                SpdComm.SetCellValue_Decimal(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.Hin_MESSON_GEN_TNK_NUKI).Dan,
                    .Fld(fldId.Hin_MESSON_GEN_TNK_NUKI).Retu,
                    0
                )

                SpdComm.SetCellValue_Decimal(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.Hin_HOSYO_NISSU).Dan,
                    .Fld(fldId.Hin_HOSYO_NISSU).Retu,
                    0
                )

                SpdComm.SetCellValue_Integer(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.Hin_ZAIKO_YOUHI).Dan,
                    .Fld(fldId.Hin_ZAIKO_YOUHI).Retu,
                    0
                )

                ' Hin_TANPIN_FL is the only Boolean cell in this method, so it is reset to False.
                SpdComm.SetCellValue_Boolean(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.Hin_TANPIN_FL).Dan,
                    .Fld(fldId.Hin_TANPIN_FL).Retu,
                    False
                )

                ' Resetting Hin_GENKA_HOU to 0 means SpdInput_On_Souko skips its cost lookup for
                ' this line, because that lookup only runs when the value is 12.
                SpdComm.SetCellValue_Integer(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.Hin_GENKA_HOU).Dan,
                    .Fld(fldId.Hin_GENKA_HOU).Retu,
                    0
                )

                ' The three GenTnk_ unit-cost cells are cleared; SpdInput_On_Souko later refills
                ' GenTnk_SoukoAvg and reads GenTnk_Standard as its fallback.
                SpdComm.SetCellValue_Decimal(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.GenTnk_Standard).Dan,
                    .Fld(fldId.GenTnk_Standard).Retu,
                    0
                )

                SpdComm.SetCellValue_Decimal(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.GenTnk_LastSir).Dan,
                    .Fld(fldId.GenTnk_LastSir).Retu,
                    0
                )

                SpdComm.SetCellValue_Decimal(
                    spd1_Main,
                    PI_FirstRow + .Fld(fldId.GenTnk_SoukoAvg).Dan,
                    .Fld(fldId.GenTnk_SoukoAvg).Retu,
                    0
                )

                ' Cell states are re-applied only after every value is cleared, so they are
                ' decided on the now-empty line.
                SpdSetCellState_OneLine(PI_FirstRow)

                ' A caller can pass False to skip the total recalculation.
                If PI_RefreshTotal = True Then
                    '合計
                    RefreshTotal(PI_FirstRow)
                End If

            End With

        Catch ex As Exception
            ' GetFrame(0) of a fresh StackTrace is this method itself, so the message names its
            ' type and method after the exception text.
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            wErrTitle = ex.Message & vbCrLf & vbCrLf _
                    & st.GetMethod.ReflectedType.ToString & vbCrLf _
                    & st.GetMethod.Name

        Finally
            ' The Finally block runs on every exit path; it only shows a message when an exception
            ' was caught.
            If wErrTitle <> "" Then
                ' The message uses C_GAMEN_NAME as its caption; afterwards the method returns
                ' normally and does not rethrow.
                MessageBox.Show(wErrTitle, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region
#Region "SpdInput_On_Souko"
    ' ■機能       : 倉庫コード入力時のイベント処理

    ' ■機能説明   :
    ' ■備考       :
    '
    ' ■履歴       :
    Private Sub SpdInput_On_Souko(ByVal PI_FirstRow As Integer _
            , Optional ByVal PI_RefreshTotal As Boolean = True _
            , Optional ByVal PI_RefreshGenZaiko As Boolean = True _
        )
        ' It is also passed to FK11_CalcSoukoAvgTnk; if that call leaves text in it, the Finally
        ' block shows that text as well.
        Dim wErrTitle As String = ""
        ' Passed to each SetCellValue_Decimal call and tested afterwards; the follow-up steps run
        ' only when it is True after the write.
        Dim w_flg As Boolean = False
        ' Passed to FK11_CalcSoukoAvgTnk and used afterwards as the warehouse average unit cost
        ' that the call produced.
        Dim l_GenkaTanka As Decimal
        Dim l_DenkuCd As String
        ' Index into m_DenkuMit for this line's DENKU_CD, used later to read TANKA_FUGO.
        Dim l_DenkuIdx As Integer
        Dim l_SoukoCD As String
        Dim l_HinCD As String
        Dim l_HInSyubetu As FKDef.genmHinSyuBnr
        Dim l_Zeirit As Integer
        Dim l_HinGenkaHou As Integer
        Dim l_GenTnkStandard As Decimal
        Dim l_KingaKu As Decimal


        Try
            With m_SpdInfo
                ' All inputs are read from the line before any cell is written, so the writes
                ' below cannot change values already taken.
                l_DenkuCd = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)
                l_DenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuMit, l_DenkuCd)
                l_SoukoCD = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_CD).Dan, .Fld(fldId.SOUKO_CD).Retu)
                l_HinCD = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu)
                l_HInSyubetu = CType(SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu), FKDef.genmHinSyuBnr)
                l_Zeirit = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.ZEIRIT).Dan, .Fld(fldId.ZEIRIT).Retu)
                l_HinGenkaHou = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_GENKA_HOU).Dan, .Fld(fldId.Hin_GENKA_HOU).Retu)
                ' The standard unit cost is read up front as the fallback for a zero warehouse
                ' average.
                l_GenTnkStandard = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GenTnk_Standard).Dan, .Fld(fldId.GenTnk_Standard).Retu)

                ' Only lines whose Hin_GENKA_HOU equals 12 are processed; any other value,
                ' including the 0 left by SpdInput_On_HinCd_Clear, makes the method do nothing.
                If l_HinGenkaHou = 12 Then

                    ' A return of -255 ends the method at once; Exit Sub inside Try still runs
                    ' Finally, so any error text the call left in wErrTitle is shown.
                    If FK11.FK11_CalcSoukoAvgTnk(0, l_SoukoCD, l_HinCD, m_KjnDate.GenkaKjnYmd, l_GenkaTanka, wErrTitle) = -255 Then
                        Exit Sub
                    End If

                    ' The average is stored even when it is 0; w_flg then decides whether the
                    ' GENTANKA step may follow.
                    SpdComm.SetCellValue_Decimal(
                        spd1_Main,
                        PI_FirstRow + .Fld(fldId.GenTnk_SoukoAvg).Dan,
                        .Fld(fldId.GenTnk_SoukoAvg).Retu,
                        l_GenkaTanka,
                        w_flg
                    )

                    ' The signed cost is only written for lines whose denku code is "C10", and
                    ' only after the average was stored.
                    If w_flg = True AndAlso
                    l_DenkuCd = "C10" Then
                        ' Restricted to product kinds whose enum value is below 101, with Messon
                        ' excluded even though it falls in that range.
                        If l_HInSyubetu < 101 AndAlso l_HInSyubetu <> FKDef.genmHinSyuBnr.Messon Then
                            Dim l_Suryousitei As Decimal

                            ' A zero average falls back to the standard cost: for an average of 0
                            ' and a standard of 250, 250 is used.
                            If l_GenkaTanka <> 0 Then
                                l_Suryousitei = l_GenkaTanka
                            Else
                                l_Suryousitei = l_GenTnkStandard
                            End If

                            ' The absolute value drops any sign the cost carries, and the denku
                            ' master's TANKA_FUGO supplies the sign: for a cost of -180 and a
                            ' TANKA_FUGO that converts to -1, the result is 180 × -1 = -180.
                            l_KingaKu = Math.Abs(l_Suryousitei) * CDec(Me.m_DenkuMit(l_DenkuIdx).TANKA_FUGO)

                            ' The signed cost goes into GENTANKA, and w_flg is reused to report
                            ' this second write.
                            SpdComm.SetCellValue_Decimal(
                               spd1_Main,
                               PI_FirstRow + .Fld(fldId.GENTANKA).Dan,
                               .Fld(fldId.GENTANKA).Retu,
                               l_KingaKu,
                               w_flg
                           )
                            ' The work then passes to SpdInput_On_GenTanka along with
                            ' PI_RefreshTotal; this method never calls RefreshTotal itself.
                            If w_flg Then SpdInput_On_GenTanka(PI_FirstRow, PI_RefreshTotal)

                        End If
                    End If
                End If
            End With

        Catch ex As Exception
            ' The message names this method the same way as in SpdInput_On_HinCd_Clear.
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            wErrTitle = ex.Message & vbCrLf & vbCrLf _
                    & st.GetMethod.ReflectedType.ToString & vbCrLf _
                    & st.GetMethod.Name

        Finally
            ' The message box shows both caught exceptions and error text from
            ' FK11_CalcSoukoAvgTnk.
            If wErrTitle <> "" Then
                MessageBox.Show(wErrTitle, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region
End Class
