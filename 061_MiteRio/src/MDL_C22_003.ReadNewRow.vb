Partial Module MDL_C22_003
    'MDL_C22_003(Part2/6)
    ''' <summary>
    ''' 取込ワークテーブルに展開の前に実行(受注)
    ''' </summary>
    ''' <param name="PI_OneKmk"></param>
    ''' <param name="PO_newRow"></param>
    ''' <param name="PI_sImpCol"></param>
    ''' <param name="PO_ImpErrLst"></param>
    ''' <param name="PI_Row"></param>
    ''' <param name="PO_blnErrFlg"></param>
    ''' <param name="PO_strImpKey"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Public Function ReadImportDataToNewRow_Jyu(ByVal PI_OneKmk As KoumokuDef, _
                                         ByRef PO_newRow As DataRow, _
                                         ByVal PI_sImpCol As String, _
                                         ByRef PO_ImpErrLst As List(Of typImpErr), _
                                         ByVal PI_Row As Integer, _
                                         ByRef PO_blnErrFlg As Boolean, _
                                         ByRef PO_strImpKey As String, _
                                         ByRef PO_ErrMsg As String) As Integer
        ' Validates one imported column of one order row. It stores the trimmed or converted value
        ' in PO_newRow under PI_OneKmk.ID and, for header columns, appends that value to
        ' PO_strImpKey. RtnCode stays -255 unless the Select completes. Every GoTo FuncEnd and
        ' every caught exception therefore returns -255. A return of 0 means the column was
        ' handled, even if row errors were recorded.
        Dim RtnCode As Integer = -255
        ' iRtn receives the status of whichever checker the chosen Case calls: CheckJyuHtuNo,
        ' CheckTime, CheckCode or CheckDecimalPointValue. Most Cases only test it for nonzero. The
        ' numeric Cases also single out -255, which ends the function.
        Dim iRtn As Integer = 0
        ' Receives the list index from whichever AddTo...Lst call runs, for every kind of code,
        ' not only customers. It starts at -1, so a blank code stores -1 in the matching ...LstIdx
        ' column.
        Dim wk_TokskIdx As Integer = -1

        ' CInt, CDec and CStr conversions and DataRow access by column name can all throw inside
        ' this block, and the Catch turns any of them into a -255 return. Every column named
        ' below, including each ...LstIdx column, has to exist in PO_newRow's table, or the write
        ' throws.
        Try
            'ＣＳＶ取込データを取込ワークテーブルに展開
            Select Case PI_OneKmk.ID
                ' Exactly one Case runs per call, chosen by PI_OneKmk.ID. An ID that matches no
                ' Case stores nothing in the row. It still reaches the header-key step after End
                ' Select, and the function returns 0.
                Case "JYU_NO"
                    ' Every text column is stored trimmed, so byte limits, master lookups and the
                    ' import key all see the trimmed text.
                    PO_newRow(PI_OneKmk.ID) = PI_sImpCol.Trim
                    ' A blank order number is an error only when numbering is Nyuryoku; in other
                    ' modes the blank is kept. A non-blank number is checked in every mode.
                    If g_Saiban.SaibanHou_Jyu = FKDef.genmSaibanHou.Nyuryoku Then
                        ' The test reads back the trimmed value, so input made only of spaces
                        ' counts as blank. For example, "   " is stored as "" and, under Nyuryoku
                        ' numbering, is reported as a missing order number.
                        If PO_newRow(PI_OneKmk.ID).ToString = "" Then
                            ' PI_Row + 1 is the row number recorded with the error, so PI_Row 0 is
                            ' reported as row 1.
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "受注Noが指定されていません。")
                            ' PO_blnErrFlg is only ever set to True, never cleared, so it
                            ' accumulates across all columns of the row for the caller.
                            PO_blnErrFlg = True
                        End If
                    End If
                    If PO_newRow(PI_OneKmk.ID).ToString <> "" Then
                        ' CheckJyuHtuNo gets the trimmed number, the row index without + 1, the
                        ' label 受注No, the shared error list and PO_ErrMsg. Any message it adds to
                        ' the list is its own.
                        iRtn = CheckJyuHtuNo(CStr(PO_newRow(PI_OneKmk.ID)), PO_ImpErrLst, PI_Row, "受注No", PO_ErrMsg)
                        ' Any nonzero status from the checker only flags the row. This Case never
                        ' leaves through FuncEnd, unlike the numeric Cases, which exit on -255
                        ' from CheckDecimalPointValue.
                        If iRtn <> 0 Then
                            PO_blnErrFlg = True
                        End If
                    End If
                ' The order date is required. It is stored as its trimmed text, not as a Date, and
                ' that is what lets the string range comparisons below work on it directly.
                Case "DEN_YMD"
                    PO_newRow(PI_OneKmk.ID) = PI_sImpCol.Trim
                    ' A blank order date gets only the missing-value error. Neither the format
                    ' check nor the two range checks run for it.
                    If PO_newRow(PI_OneKmk.ID).ToString = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "受注日が指定されていません。")
                        PO_blnErrFlg = True
                    Else
                        ' The range checks below only run on a date that Com06_CheckYmd accepts.
                        If Com06.Com06_CheckYmd(PO_newRow(PI_OneKmk.ID).ToString) <> 0 Then
                            ' A date that fails the format check gets this single error and skips
                            ' both range checks, so an unreadable date never also reports that it
                            ' is out of range.
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "受注日が不正です。")
                            PO_blnErrFlg = True
                        Else
                            ' The limit and the date are compared as strings, so the order is
                            ' correct only while both are digit strings of the same fixed width. A
                            ' blank limit means no lower bound.
                            If Not Trim(gunyINP_MIN_YMD_JYUHTU) = "" AndAlso _
                                gunyINP_MIN_YMD_JYUHTU > PO_newRow(PI_OneKmk.ID).ToString Then
                                ' The message shows the lower limit, converted by ToYMDFormat into
                                ' SLASH_YMD form, not the value read from the file.
                                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, _
                                        "受注日が受発注入力可能年月日自(" & _
                                        Com06.ToYMDFormat(gunyINP_MIN_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & _
                                        ")未満のため、取込処理できません。")
                                ' Only the row flag is set. The date text stays in the column, so
                                ' a header key built from it still includes the rejected date.
                                PO_blnErrFlg = True
                            End If
                            ' A blank limit means no upper bound. This runs even after the
                            ' lower-bound error, so a row can collect both messages.
                            If Not Trim(gunyINP_MAX_YMD_JYUHTU) = "" AndAlso _
                                gunyINP_MAX_YMD_JYUHTU < PO_newRow(PI_OneKmk.ID).ToString Then
                                ' The message shows the upper limit in SLASH_YMD form. A date
                                ' equal to either limit passes, because both comparisons are
                                ' strict.
                                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, _
                                        "受注日が受発注入力可能年月日至(" & _
                                        Com06.ToYMDFormat(gunyINP_MAX_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & _
                                        ")超のため、取込処理できません。")
                                PO_blnErrFlg = True
                            End If
                        End If
                    End If
                ' The start date is required, but unlike the order date it gets no range check
                ' against the input limits, only the format check.
                Case "START_YMD"
                    PO_newRow(PI_OneKmk.ID) = PI_sImpCol.Trim
                    If PO_newRow(PI_OneKmk.ID).ToString = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "開始日が指定されていません。")
                        PO_blnErrFlg = True
                    End If
                    ' A blank already produced the missing-value error above, so the format check
                    ' is skipped for it.
                    If PO_newRow(PI_OneKmk.ID).ToString <> "" Then
                        ' As in every date check here, any nonzero result from Com06_CheckYmd
                        ' counts as invalid, whatever its value.
                        If Com06.Com06_CheckYmd(PO_newRow(PI_OneKmk.ID).ToString) <> 0 Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "開始日が不正です。")
                            PO_blnErrFlg = True
                        End If
                    End If
                ' The delivery date is required and only format-checked. This method does not
                ' compare it with the start date or the order date.
                Case "HAIT_YMD"
                    PO_newRow(PI_OneKmk.ID) = PI_sImpCol.Trim
                    If PO_newRow(PI_OneKmk.ID).ToString = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "配達日が指定されていません。")
                        PO_blnErrFlg = True
                    End If
                    ' A blank already produced the missing-value error above, so the format check
                    ' is skipped for it.
                    If PO_newRow(PI_OneKmk.ID).ToString <> "" Then
                        If Com06.Com06_CheckYmd(PO_newRow(PI_OneKmk.ID).ToString) <> 0 Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "配達日が不正です。")
                            PO_blnErrFlg = True
                        End If
                    End If
                ' The trimmed text is stored as it is. An empty value leaves "" in the column and
                ' adds no error.
                Case "HAIT_TIME"
                    PO_newRow(PI_OneKmk.ID) = PI_sImpCol.Trim
                    If PO_newRow(PI_OneKmk.ID).ToString = "" Then
                        '取込項目が無いｹｰｽ
                    Else
                        ' A delivery time is optional. Only a non-blank value is passed to
                        ' CheckTime, which receives PI_Row without the + 1.
                        iRtn = CheckTime(CStr(PO_newRow(PI_OneKmk.ID)), PO_ImpErrLst, PI_Row, "配達時刻", PO_ErrMsg)
                        ' A nonzero status from CheckTime only flags the row. Any message for the
                        ' bad time comes from CheckTime itself.
                        If iRtn <> 0 Then
                            PO_blnErrFlg = True
                        End If
                    End If
                ' The flag is stored as its trimmed text, not as a number, even when valid. CInt
                ' converts the text, so "01" passes as 1 but stays "01" in the row and in any
                ' header key.
                Case "SIME_YMD_FL"
                    PO_newRow(PI_OneKmk.ID) = PI_sImpCol.Trim
                    ' OrElse keeps CInt from ever seeing a blank. A non-numeric value such as "x"
                    ' makes CInt throw, so the Catch returns -255 with PO_ErrMsg set instead of
                    ' adding a row error. "1.4" passes, since CInt rounds it to 1.
                    If PO_newRow(PI_OneKmk.ID).ToString = "" OrElse _
                                    CInt(PO_newRow(PI_OneKmk.ID)) = 0 OrElse CInt(PO_newRow(PI_OneKmk.ID)) = 1 Then
                        '正常
                    Else
                        ' The message names the two allowed values by concatenating the NoInput
                        ' and Input members of genmSimeiYmdFl.
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "初回請求締ﾌﾗｸﾞが「" & _
                                FKDef.genmSimeiYmdFl.NoInput & "」または「" & FKDef.genmSimeiYmdFl.Input & _
                                "」ではありません。")
                        PO_blnErrFlg = True
                    End If
                ' The cutoff date is checked on its own. This method does not tie it to
                ' SIME_YMD_FL, so a flag of 1 with a blank date passes here.
                Case "SIME_YMD_FIRST"
                    PO_newRow(PI_OneKmk.ID) = PI_sImpCol.Trim
                    ' The first billing cutoff date is optional; only a non-blank value is
                    ' format-checked.
                    If PO_newRow(PI_OneKmk.ID).ToString <> "" Then
                        If Com06.Com06_CheckYmd(PO_newRow(PI_OneKmk.ID).ToString) <> 0 Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "初回請求締日が不正です。")
                            PO_blnErrFlg = True
                        End If
                    End If
                ' The customer code is required. GENBA_CD later reads the TOKSK_CD text stored
                ' here, not the TokskLstIdx written at the end of this Case.
                Case "TOKSK_CD"
                    PO_newRow(PI_OneKmk.ID) = PI_sImpCol.Trim
                    ' CStr of the stored String gives back the trimmed text, so an all-space code
                    ' is blank and is reported as missing.
                    If CStr(PO_newRow(PI_OneKmk.ID)) = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "得意先コードが指定されていません。")
                        PO_blnErrFlg = True
                    Else
                        ' CheckCode and the byte-length check below run independently of each
                        ' other, so one bad code can add two errors to the row before the master
                        ' lookup even runs.
                        iRtn = CheckCode(CStr(PO_newRow(PI_OneKmk.ID)), PO_ImpErrLst, PI_Row, "得意先", PO_ErrMsg)
                        If iRtn <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        ' If cutting the value to C_KEN14_LEN bytes from the left changes it, the
                        ' value is longer than the limit. The check runs on the trimmed value, so
                        ' leading and trailing spaces do not count.
                        If Com06.Com06_StrCut(CStr(PO_newRow(PI_OneKmk.ID)), C_KEN14_LEN, "L", False) <> CStr(PO_newRow(PI_OneKmk.ID)) Then
                            ' The message embeds C_KEN14_LEN, so it reports the same limit that
                            ' the cut used.
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "得意先コードが" & C_KEN14_LEN & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        ' The lookup runs even when CheckCode or the length check failed above, so
                        ' an overlong or malformed code is still searched for. wk_TokskIdx is then
                        ' written to TokskLstIdx and used to index g_TokskLst, so it holds the
                        ' entry's position in that shared list.
                        Dim RtnSts As Integer = AddToTokskLst(CStr(PO_newRow(PI_OneKmk.ID)), g_TokskLst, wk_TokskIdx, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If RtnSts <> 0 Then
                            ' Status 15 records only a row error, and processing goes on, so the
                            ' index column and the key are still written. Any other nonzero status
                            ' leaves through FuncEnd with -255, and TokskLstIdx is left unwritten.
                            If RtnSts = 15 Then  'C_DB_NON_RECORD:該当データが存在しない」旨のｱｯｾﾝﾌﾞﾘのｴﾗｰLEVEL
                                ' With status 15 the customer code text stays in the row, and
                                ' whatever index the lookup left in wk_TokskIdx is still written
                                ' below.
                                PO_blnErrFlg = True
                            Else
                                ' GoTo leaves the Try block straight for FuncEnd, past the Catch,
                                ' so PO_ErrMsg keeps whatever the lookup set. TOKSK_CD is already
                                ' stored when the function returns -255.
                                GoTo FuncEnd
                            End If
                        End If
                    End If
                    ' Always written; it is -1 when the code was blank and no lookup ran. The >= 0
                    ' test below keeps g_TokskLst from being indexed with -1.
                    PO_newRow("TokskLstIdx") = wk_TokskIdx
                    wk_TokskIdx = -1
                    ' The use flag is checked only when a master entry was found, so an unknown
                    ' code gets the not-found error but never this one.
                    If CInt(PO_newRow("TokskLstIdx")) >= 0 AndAlso _
                        g_TokskLst(CInt(PO_newRow("TokskLstIdx"))).TokskMst.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                        ' Example: a customer found at position 3 whose SIYO_KBN is not SiyoOn
                        ' adds this error, and 3 stays in TokskLstIdx.
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "得意先の使用区分が「使用する」ではありません。")
                        PO_blnErrFlg = True
                    End If
                ' Customer names are stored with no master comparison and only their length is
                ' checked. A blank name passes.
                Case "TOKSK_NM1"
                    PO_newRow(PI_OneKmk.ID) = PI_sImpCol.Trim
                    ' If the trimmed name is one byte over C_KEN100_LEN, the cut drops that byte,
                    ' the two strings differ and the row is flagged. A name exactly at the limit
                    ' comes back unchanged and passes.
                    If Com06.Com06_StrCut(CStr(PO_newRow("TOKSK_NM1")), C_KEN100_LEN, "L", False) <> CStr(PO_newRow("TOKSK_NM1")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "得意先名１が" & C_KEN100_LEN & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' The second name line is checked exactly like the first, with the same
                ' C_KEN100_LEN limit.
                Case "TOKSK_NM2"
                    PO_newRow(PI_OneKmk.ID) = PI_sImpCol.Trim
                    If Com06.Com06_StrCut(CStr(PO_newRow("TOKSK_NM2")), C_KEN100_LEN, "L", False) <> CStr(PO_newRow("TOKSK_NM2")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "得意先名２が" & C_KEN100_LEN & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' Unlike the customer code, the site code is optional. A blank code skips every
                ' check below and leaves -1 in GenbaLstIdx.
                Case "GENBA_CD"
                    PO_newRow(PI_OneKmk.ID) = PI_sImpCol.Trim
                    If CStr(PO_newRow(PI_OneKmk.ID)) <> "" Then
                        ' CheckCode gets the label 現場, so any message it adds names the site.
                        iRtn = CheckCode(CStr(PO_newRow(PI_OneKmk.ID)), PO_ImpErrLst, PI_Row, "現場", PO_ErrMsg)
                        If iRtn <> 0 Then
                            PO_blnErrFlg = True
                        End If
                        ' The site code's limit is C_KEN6_LEN. An over-length code is flagged, but
                        ' the lookup below still runs with the full text.
                        If Com06.Com06_StrCut(CStr(PO_newRow(PI_OneKmk.ID)), C_KEN6_LEN, "L", False) <> CStr(PO_newRow(PI_OneKmk.ID)) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "現場コードが" & C_KEN6_LEN & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If
                        ' The site lookup is keyed by the TOKSK_CD already stored in this row, so
                        ' TOKSK_CD must be read before GENBA_CD. If that column still holds
                        ' DBNull, CStr throws and the Catch returns -255.
                        Dim RtnSts As Integer = AddToGenbaLst( _
                                                 CStr(PO_newRow("TOKSK_CD")), CStr(PO_newRow(PI_OneKmk.ID)), _
                                                  g_GenbaLst, wk_TokskIdx, PO_ImpErrLst, PI_Row, _
                                                  PO_ErrMsg)
                        ' Status handling matches the customer lookup. Status 15 flags the row and
                        ' keeps the site code text, and any other nonzero status exits with -255
                        ' before GenbaLstIdx is written.
                        If RtnSts <> 0 Then
                            If RtnSts = 15 Then  'C_DB_NON_RECORD:該当データが存在しない」旨のｱｯｾﾝﾌﾞﾘのｴﾗｰLEVEL
                                PO_blnErrFlg = True
                            Else
                                GoTo FuncEnd
                            End If
                        End If
                    End If
                    ' For a blank code no lookup ran, so the -1 set at the start of the function
                    ' is what gets written here.
                    PO_newRow("GenbaLstIdx") = wk_TokskIdx
                    wk_TokskIdx = -1
                    ' This indexes g_GenbaLst, a list separate from g_TokskLst, using the position
                    ' that the site lookup returned.
                    If CInt(PO_newRow("GenbaLstIdx")) >= 0 AndAlso _
                        g_GenbaLst(CInt(PO_newRow("GenbaLstIdx"))).GenbaMst.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "現場の使用区分が「使用する」ではありません。")
                        PO_blnErrFlg = True
                    End If
                ' Site name lines are stored trimmed and only length-checked, as the customer
                ' names are.
                Case "GENBA_NM1"
                    PO_newRow(PI_OneKmk.ID) = PI_sImpCol.Trim
                    If Com06.Com06_StrCut(CStr(PO_newRow("GENBA_NM1")), C_KEN100_LEN, "L", False) <> CStr(PO_newRow("GENBA_NM1")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "現場名１が" & C_KEN100_LEN & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' The second site name line has the same C_KEN100_LEN limit as the first.
                Case "GENBA_NM2"
                    PO_newRow(PI_OneKmk.ID) = PI_sImpCol.Trim
                    If Com06.Com06_StrCut(CStr(PO_newRow("GENBA_NM2")), C_KEN100_LEN, "L", False) <> CStr(PO_newRow("GENBA_NM2")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "現場名２が" & C_KEN100_LEN & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' Only the length of the postal code is checked, against C_KEN8_LEN. Its
                ' characters and layout are not.
                Case "POST_NO"
                    PO_newRow(PI_OneKmk.ID) = PI_sImpCol.Trim
                    If Com06.Com06_StrCut(CStr(PO_newRow("POST_NO")), C_KEN8_LEN, "L", False) <> CStr(PO_newRow("POST_NO")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "現場郵便番号が" & C_KEN8_LEN & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' Both address lines share the C_KEN100_LEN limit and may be blank.
                Case "ADR1"
                    PO_newRow(PI_OneKmk.ID) = PI_sImpCol.Trim
                    If Com06.Com06_StrCut(CStr(PO_newRow("ADR1")), C_KEN100_LEN, "L", False) <> CStr(PO_newRow("ADR1")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "現場住所１が" & C_KEN100_LEN & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' The second address line is checked like the first.
                Case "ADR2"
                    PO_newRow(PI_OneKmk.ID) = PI_sImpCol.Trim
                    If Com06.Com06_StrCut(CStr(PO_newRow("ADR2")), C_KEN100_LEN, "L", False) <> CStr(PO_newRow("ADR2")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "現場住所２が" & C_KEN100_LEN & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' The phone number uses a literal 15 for both the cut and the message, and its
                ' characters are not checked.
                Case "TELNO"
                    PO_newRow(PI_OneKmk.ID) = PI_sImpCol.Trim
                    ' Example: a phone number of 16 single-byte characters is cut to 15, no longer
                    ' equals the stored value, and the row is flagged.
                    If Com06.Com06_StrCut(CStr(PO_newRow("TELNO")), 15, "L", False) <> CStr(PO_newRow("TELNO")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "現場電話番号が" & 15 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' The contact person name is limited to C_KEN20_LEN and may be blank.
                Case "GOTANTOU"
                    PO_newRow(PI_OneKmk.ID) = PI_sImpCol.Trim
                    If Com06.Com06_StrCut(CStr(PO_newRow("GOTANTOU")), C_KEN20_LEN, "L", False) <> CStr(PO_newRow("GOTANTOU")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "先方担当者が" & C_KEN20_LEN & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' This Case never stores the raw text. The column ends up holding either a
                ' genmSimeType member or -1.
                Case "SIME_TYPE"
                    ' The trimmed text is compared with enum members, so under Visual Basic's
                    ' mixed string-and-number comparison it is matched by numeric value rather
                    ' than by spelling.
                    Select Case PI_sImpCol.Trim
                        Case FKDef.genmSimeType.Tuki
                            ' A valid value is stored as the enum value. Anything else stores -1,
                            ' so the column never keeps the raw text.
                            PO_newRow(PI_OneKmk.ID) = FKDef.genmSimeType.Tuki
                        Case FKDef.genmSimeType.Tudo
                            PO_newRow(PI_OneKmk.ID) = FKDef.genmSimeType.Tudo
                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "締切形式が不正です。")
                            ' When this is a header column, the -1 is appended to the import key
                            ' as "-1".
                            PO_newRow(PI_OneKmk.ID) = -1
                            PO_blnErrFlg = True
                    End Select
                ' Like SIME_TYPE, the column receives an enum member on success and never the
                ' input text.
                Case "TAX_PROC_FL"
                    ' Only these three tax-handling values are accepted. Anything else stores -1
                    ' and flags the row.
                    Select Case PI_sImpCol.Trim
                        Case FKDef.genmTaxProcFl.SeiqSoto
                            PO_newRow(PI_OneKmk.ID) = FKDef.genmTaxProcFl.SeiqSoto
                        Case FKDef.genmTaxProcFl.DenSoto
                            PO_newRow(PI_OneKmk.ID) = FKDef.genmTaxProcFl.DenSoto
                        Case FKDef.genmTaxProcFl.Nasi
                            PO_newRow(PI_OneKmk.ID) = FKDef.genmTaxProcFl.Nasi
                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "税処理区分が不正です。")
                            ' As with SIME_TYPE, a rejected value puts "-1" into the header key
                            ' when this is a header column.
                            PO_newRow(PI_OneKmk.ID) = -1
                            PO_blnErrFlg = True
                    End Select
                ' The customer's order number is free text limited to C_KEN20_LEN. It may be
                ' blank, and this method does not check it against other rows.
                Case "TOKSK_TNO"
                    PO_newRow(PI_OneKmk.ID) = PI_sImpCol.Trim
                    If Com06.Com06_StrCut(CStr(PO_newRow("TOKSK_TNO")), C_KEN20_LEN, "L", False) <> CStr(PO_newRow("TOKSK_TNO")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "先方注文Noが" & C_KEN20_LEN & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' The sales staff code is required. The transport staff code further down is
                ' optional but is looked up in the same g_TanLst.
                Case "TAN_CD"
                    PO_newRow(PI_OneKmk.ID) = PI_sImpCol.Trim
                    If CStr(PO_newRow(PI_OneKmk.ID)) = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "営業担当コードが指定されていません。")
                        PO_blnErrFlg = True
                    Else
                        ' CheckCode gets the label 営業担当, so its messages name the sales staff.
                        iRtn = CheckCode(CStr(PO_newRow(PI_OneKmk.ID)), PO_ImpErrLst, PI_Row, "営業担当", PO_ErrMsg)
                        If iRtn <> 0 Then
                            PO_blnErrFlg = True
                        End If
                        ' C_KEN4_LEN is also the limit for the transport staff, warehouse and
                        ' unit-name columns.
                        If Com06.Com06_StrCut(CStr(PO_newRow(PI_OneKmk.ID)), C_KEN4_LEN, "L", False) <> CStr(PO_newRow(PI_OneKmk.ID)) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "営業担当コードが" & C_KEN4_LEN & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If
                        ' AddToTanLst serves both TAN_CD and UNSO_TAN_CD, so both columns store
                        ' positions in the one g_TanLst list.
                        Dim RtnSts As Integer = AddToTanLst(CStr(PO_newRow(PI_OneKmk.ID)), g_TanLst, wk_TokskIdx, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If RtnSts <> 0 Then
                            If RtnSts = 15 Then  'C_DB_NON_RECORD:該当データが存在しない」旨のｱｯｾﾝﾌﾞﾘのｴﾗｰLEVEL
                                PO_blnErrFlg = True
                            Else
                                GoTo FuncEnd
                            End If
                        End If
                    End If
                    ' The code is required, so -1 here always comes with the missing-code error
                    ' added above.
                    PO_newRow("TanLstIdx") = wk_TokskIdx
                    wk_TokskIdx = -1
                    ' The use flag is read from the TanMst of the g_TanLst entry at the stored
                    ' position.
                    If CInt(PO_newRow("TanLstIdx")) >= 0 AndAlso _
                        g_TanLst(CInt(PO_newRow("TanLstIdx"))).TanMst.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "担当者の使用区分が「使用する」ではありません。")
                        PO_blnErrFlg = True
                    End If
                ' The transport staff code is optional. A blank code skips every check and leaves
                ' -1 in UnsoTanLstIdx.
                Case "UNSO_TAN_CD"
                    PO_newRow(PI_OneKmk.ID) = PI_sImpCol.Trim
                    If CStr(PO_newRow(PI_OneKmk.ID)) <> "" Then
                        iRtn = CheckCode(CStr(PO_newRow(PI_OneKmk.ID)), PO_ImpErrLst, PI_Row, "運送担当者", PO_ErrMsg)
                        If iRtn <> 0 Then
                            PO_blnErrFlg = True
                        End If
                        If Com06.Com06_StrCut(CStr(PO_newRow(PI_OneKmk.ID)), C_KEN4_LEN, "L", False) <> CStr(PO_newRow(PI_OneKmk.ID)) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "運送担当者コードが" & C_KEN4_LEN & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If
                        ' The same lookup and list are used as for the sales staff, with this
                        ' column's trimmed code.
                        Dim RtnSts As Integer = AddToTanLst(CStr(PO_newRow(PI_OneKmk.ID)), g_TanLst, wk_TokskIdx, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If RtnSts <> 0 Then
                            If RtnSts = 15 Then  'C_DB_NON_RECORD:該当データが存在しない」旨のｱｯｾﾝﾌﾞﾘのｴﾗｰLEVEL
                                PO_blnErrFlg = True
                            Else
                                GoTo FuncEnd
                            End If
                        End If
                    End If
                    ' TanLstIdx and UnsoTanLstIdx are separate columns, but both hold positions in
                    ' g_TanLst.
                    PO_newRow("UnsoTanLstIdx") = wk_TokskIdx
                    wk_TokskIdx = -1
                    ' The use-flag message names the transport staff, but the test is the same
                    ' SiyoOn comparison as for the sales staff.
                    If CInt(PO_newRow("UnsoTanLstIdx")) >= 0 AndAlso _
                        g_TanLst(CInt(PO_newRow("UnsoTanLstIdx"))).TanMst.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "運送担当者の使用区分が「使用する」ではありません。")
                        PO_blnErrFlg = True
                    End If
                ' The subject uses a literal 40 for both the cut and the message, and may be
                ' blank.
                Case "KENMEI"
                    PO_newRow(PI_OneKmk.ID) = PI_sImpCol.Trim
                    If Com06.Com06_StrCut(CStr(PO_newRow("KENMEI")), 40, "L", False) <> CStr(PO_newRow("KENMEI")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "件名が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' The summary code is optional. After its lookup no use-flag check follows, unlike
                ' the customer, site, staff, warehouse, product and supplier codes.
                Case "TEKI_CD"
                    PO_newRow(PI_OneKmk.ID) = PI_sImpCol.Trim
                    If CStr(PO_newRow(PI_OneKmk.ID)) <> "" Then
                        iRtn = CheckCode(CStr(PO_newRow(PI_OneKmk.ID)), PO_ImpErrLst, PI_Row, "摘要", PO_ErrMsg)
                        If iRtn <> 0 Then
                            PO_blnErrFlg = True
                        End If
                        If Com06.Com06_StrCut(CStr(PO_newRow(PI_OneKmk.ID)), C_KEN7_LEN, "L", False) <> CStr(PO_newRow(PI_OneKmk.ID)) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要コードが" & C_KEN7_LEN & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If
                        ' A missing summary code keeps its text with status 15, and any other
                        ' nonzero status exits with -255.
                        Dim RtnSts As Integer = AddToTekiyouLst(CStr(PO_newRow(PI_OneKmk.ID)), g_TekiyouLst, wk_TokskIdx, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If RtnSts <> 0 Then
                            If RtnSts = 15 Then  'C_DB_NON_RECORD:該当データが存在しない」旨のｱｯｾﾝﾌﾞﾘのｴﾗｰLEVEL
                                PO_blnErrFlg = True
                            Else
                                GoTo FuncEnd
                            End If
                        End If
                    End If
                    ' A blank summary code writes the starting -1.
                    PO_newRow("TekiyouLstIdx") = wk_TokskIdx
                    wk_TokskIdx = -1
                ' The summary name is limited to a literal 40 and is not compared with the name
                ' held in the summary master.
                Case "TEKI_NM"
                    PO_newRow(PI_OneKmk.ID) = PI_sImpCol.Trim
                    If Com06.Com06_StrCut(CStr(PO_newRow("TEKI_NM")), 40, "L", False) <> CStr(PO_newRow("TEKI_NM")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要名が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' The memo has the longest text limit in this method, C_KEN200_LEN.
                Case "MEMO"
                    PO_newRow(PI_OneKmk.ID) = PI_sImpCol.Trim
                    If Com06.Com06_StrCut(CStr(PO_newRow("MEMO")), C_KEN200_LEN, "L", False) <> CStr(PO_newRow("MEMO")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "メモが" & C_KEN200_LEN & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' The slip category code is required and is matched against g_DenkuAll through
                ' FK07_GetDenkuIdx. It gets no CheckCode, no byte-length check and no index
                ' column.
                Case "DENKU_CD"
                    PO_newRow(PI_OneKmk.ID) = PI_sImpCol.Trim
                    If CStr(PO_newRow(PI_OneKmk.ID)).Trim = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝区コードが指定されていません。")
                        PO_blnErrFlg = True
                    Else
                        ' Only -1 is treated as not found; any other index is accepted.
                        Dim widx As Integer = FK07.FK07_GetDenkuIdx(g_DenkuAll, PO_newRow(PI_OneKmk.ID).ToString)
                        ' A found code keeps its trimmed text in the row. The index from
                        ' FK07_GetDenkuIdx is used only for this test.
                        If widx = -1 Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝区コードが不正です。")
                            ' An unknown code is cleared to "" before the key is built, so the key
                            ' holds a blank for it.
                            PO_newRow(PI_OneKmk.ID) = ""
                            PO_blnErrFlg = True
                        End If
                    End If
                ' The warehouse code is optional. A blank code skips every check and leaves -1 in
                ' SoukoLstIdx.
                Case "SOUKO_CD"
                    PO_newRow(PI_OneKmk.ID) = PI_sImpCol.Trim
                    If CStr(PO_newRow(PI_OneKmk.ID)) <> "" Then
                        iRtn = CheckCode(CStr(PO_newRow(PI_OneKmk.ID)), PO_ImpErrLst, PI_Row, "倉庫", PO_ErrMsg)
                        If iRtn <> 0 Then
                            PO_blnErrFlg = True
                        End If
                        If Com06.Com06_StrCut(CStr(PO_newRow(PI_OneKmk.ID)), C_KEN4_LEN, "L", False) <> CStr(PO_newRow(PI_OneKmk.ID)) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "倉庫コードが" & C_KEN4_LEN & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If
                        ' The lookup gets the full trimmed code, even when the checks above
                        ' flagged it.
                        Dim RtnSts As Integer = AddToSoukoLst(CStr(PO_newRow(PI_OneKmk.ID)), g_SoukoLst, wk_TokskIdx, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If RtnSts <> 0 Then
                            If RtnSts = 15 Then  'C_DB_NON_RECORD:該当データが存在しない」旨のｱｯｾﾝﾌﾞﾘのｴﾗｰLEVEL
                                ' A warehouse code missing from the master is cleared to "".
                                ' Customer, site, staff and summary codes keep their text in the
                                ' same case.
                                PO_newRow(PI_OneKmk.ID) = ""
                                PO_blnErrFlg = True
                            Else
                                GoTo FuncEnd
                            End If
                        End If
                    End If
                    ' After a not-found code was cleared, the index written is whatever the lookup
                    ' left in wk_TokskIdx.
                    PO_newRow("SoukoLstIdx") = wk_TokskIdx
                    wk_TokskIdx = -1
                    ' The use flag comes from the SoukoMst of the g_SoukoLst entry at the stored
                    ' position.
                    If CInt(PO_newRow("SoukoLstIdx")) >= 0 AndAlso _
                        g_SoukoLst(CInt(PO_newRow("SoukoLstIdx"))).SoukoMst.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "倉庫の使用区分が「使用する」ではありません。")
                        PO_blnErrFlg = True
                    End If
                ' The product code is optional. A blank code skips every check, and KIKAKU then
                ' reads "" as its product code.
                Case "HIN_CD"
                    PO_newRow(PI_OneKmk.ID) = PI_sImpCol.Trim
                    If PO_newRow(PI_OneKmk.ID).ToString <> "" Then
                        iRtn = CheckCode(CStr(PO_newRow(PI_OneKmk.ID)), PO_ImpErrLst, PI_Row, "商品", PO_ErrMsg)
                        If iRtn <> 0 Then
                            PO_blnErrFlg = True
                        End If
                        If Com06.Com06_StrCut(CStr(PO_newRow(PI_OneKmk.ID)), C_KEN14_LEN, "L", False) <> CStr(PO_newRow(PI_OneKmk.ID)) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品コードが" & C_KEN14_LEN & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If
                        ' Status 15 clears the product code, and any other nonzero status exits
                        ' with -255 before HinLstIdx is written.
                        Dim RtnSts As Integer = AddToHinLst(CStr(PO_newRow(PI_OneKmk.ID)), g_HinLst, wk_TokskIdx, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If RtnSts <> 0 Then
                            If RtnSts = 15 Then  'C_DB_NON_RECORD:該当データが存在しない」旨のｱｯｾﾝﾌﾞﾘのｴﾗｰLEVEL
                                ' A product code missing from the master is cleared to "". That
                                ' blank is then what the item-variant lookup receives.
                                PO_newRow(PI_OneKmk.ID) = ""
                                PO_blnErrFlg = True
                            Else
                                GoTo FuncEnd
                            End If
                        End If
                    End If
                    ' HinLstIdx is written whether the code was blank, found or not found.
                    PO_newRow("HinLstIdx") = wk_TokskIdx
                    wk_TokskIdx = -1
                    ' The use flag comes from the HinMst of the g_HinLst entry, as for the other
                    ' master lists.
                    If CInt(PO_newRow("HinLstIdx")) >= 0 AndAlso _
                        g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品の使用区分が「使用する」ではありません。")
                        PO_blnErrFlg = True
                    End If
                ' The first product name line uses a literal 40 and is not compared with the
                ' product master.
                Case "HIN_NM1"
                    PO_newRow(PI_OneKmk.ID) = PI_sImpCol.Trim
                    If Com06.Com06_StrCut(CStr(PO_newRow("HIN_NM1")), 40, "L", False) <> CStr(PO_newRow("HIN_NM1")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "品名１が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' The variant text is optional. Only a non-blank value is length-checked and
                ' looked up, and a blank value leaves -1 in TanpinLstIdx.
                Case "KIKAKU"
                    PO_newRow(PI_OneKmk.ID) = PI_sImpCol.Trim
                    If PO_newRow(PI_OneKmk.ID).ToString <> "" Then
                        ' The message starts with gstrKIKAKU_TITLE, so the column's label comes
                        ' from that variable rather than a fixed word.
                        If Com06.Com06_StrCut(CStr(PO_newRow("KIKAKU")), C_KEN20_LEN, "L", False) <> CStr(PO_newRow("KIKAKU")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, gstrKIKAKU_TITLE & "が" & C_KEN20_LEN & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If
                        ' The item-variant lookup uses the HIN_CD already stored in this row, so
                        ' HIN_CD must be read first. If the product was not found, HIN_CD was
                        ' cleared to "" and that blank is what gets passed here.
                        Dim RtnSts As Integer = AddToTanpinLst(CStr(PO_newRow("HIN_CD")), CStr(PO_newRow(PI_OneKmk.ID)), g_TanpinLst, wk_TokskIdx, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        ' The same status rule applies: 15 flags the row and clears the variant,
                        ' and any other nonzero status exits with -255.
                        If RtnSts <> 0 Then
                            If RtnSts = 15 Then  'C_DB_NON_RECORD:該当データが存在しない」旨のｱｯｾﾝﾌﾞﾘのｴﾗｰLEVEL
                                ' A variant missing from the list is cleared to "", as a missing
                                ' product code is.
                                PO_newRow(PI_OneKmk.ID) = ""
                                PO_blnErrFlg = True
                            Else
                                GoTo FuncEnd
                            End If
                        End If
                    End If
                    ' No use-flag check follows for the variant list.
                    PO_newRow("TanpinLstIdx") = wk_TokskIdx
                    wk_TokskIdx = -1
                ' The product type code is optional and has a literal 3-byte limit.
                Case "HIN_SYU_CD"
                    PO_newRow(PI_OneKmk.ID) = PI_sImpCol.Trim
                    If CStr(PO_newRow(PI_OneKmk.ID)) <> "" Then
                        iRtn = CheckCode(CStr(PO_newRow(PI_OneKmk.ID)), PO_ImpErrLst, PI_Row, "商品種別", PO_ErrMsg)
                        If iRtn <> 0 Then
                            PO_blnErrFlg = True
                        End If
                        ' Example: "1234" is cut to "123", which differs from the stored value, so
                        ' the row is flagged. The lookup still runs with "1234".
                        If Com06.Com06_StrCut(CStr(PO_newRow(PI_OneKmk.ID)), 3, "L", False) <> CStr(PO_newRow(PI_OneKmk.ID)) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品種別コードが" & 3 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If
                        ' Status 15 clears the product type code, and other nonzero statuses exit
                        ' with -255.
                        Dim RtnSts As Integer = AddToHinSyuLst(CStr(PO_newRow(PI_OneKmk.ID)), g_HinSyuLst, wk_TokskIdx, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If RtnSts <> 0 Then
                            If RtnSts = 15 Then  'C_DB_NON_RECORD:該当データが存在しない」旨のｱｯｾﾝﾌﾞﾘのｴﾗｰLEVEL
                                PO_newRow(PI_OneKmk.ID) = ""
                                PO_blnErrFlg = True
                            Else
                                GoTo FuncEnd
                            End If
                        End If
                    End If
                    ' A blank product type code writes the starting -1, so the use-flag check
                    ' below is skipped.
                    PO_newRow("HinSyuLstIdx") = wk_TokskIdx
                    wk_TokskIdx = -1
                    ' This check compares against genmHinSyuSiyo.SiyoOn, not genmSiyoKbn.SiyoOn,
                    ' which the other masters use.
                    If CInt(PO_newRow("HinSyuLstIdx")) >= 0 AndAlso _
                        g_HinSyuLst(CInt(PO_newRow("HinSyuLstIdx"))).HinSyuMst.SIYO_KBN <> FKDef.genmHinSyuSiyo.SiyoOn Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品種別の使用区分が「使用する」ではありません。")
                        PO_blnErrFlg = True
                    End If
                ' The tax category code is optional, with the same literal 3-byte limit as the
                ' product type. No use-flag check follows its lookup.
                Case "KAZEI_CD"
                    PO_newRow(PI_OneKmk.ID) = PI_sImpCol.Trim
                    If CStr(PO_newRow(PI_OneKmk.ID)) <> "" Then
                        iRtn = CheckCode(CStr(PO_newRow(PI_OneKmk.ID)), PO_ImpErrLst, PI_Row, "課税区分", PO_ErrMsg)
                        If iRtn <> 0 Then
                            PO_blnErrFlg = True
                        End If
                        If Com06.Com06_StrCut(CStr(PO_newRow(PI_OneKmk.ID)), 3, "L", False) <> CStr(PO_newRow(PI_OneKmk.ID)) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "課税区分コードが" & 3 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If
                        ' Status 15 clears the tax category code, and other nonzero statuses exit
                        ' with -255.
                        Dim RtnSts As Integer = AddToKazeiLst(CStr(PO_newRow(PI_OneKmk.ID)), g_KazeiLst, wk_TokskIdx, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If RtnSts <> 0 Then
                            If RtnSts = 15 Then  'C_DB_NON_RECORD:該当データが存在しない」旨のｱｯｾﾝﾌﾞﾘのｴﾗｰLEVEL
                                PO_newRow(PI_OneKmk.ID) = ""
                                PO_blnErrFlg = True
                            Else
                                GoTo FuncEnd
                            End If
                        End If
                    End If
                    ' A blank code writes -1 to KazeiLstIdx.
                    PO_newRow("KazeiLstIdx") = wk_TokskIdx
                    wk_TokskIdx = -1
                Case "SUR"
                    ' IsNumeric tests the raw text, but CDec converts the trimmed text. With a
                    ' culture that uses "," for thousands, "1,234.5" is stored as 1234.5.
                    If IsNumeric(PI_sImpCol) Then
                        ' The column holds a Decimal from here on, not the text. For example, "+5"
                        ' is stored as 5.
                        PO_newRow(PI_OneKmk.ID) = CDec(PI_sImpCol.Trim)
                        ' The quantity must lie within ±9,999,999. Decimal places are checked only
                        ' for values inside that range.
                        If CDec(PO_newRow(PI_OneKmk.ID)) > 9999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が" & 9999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                        ElseIf CDec(PO_newRow(PI_OneKmk.ID)) < -9999999D Then
                            ' Example: "-10000000" is below -9999999 and is rejected.
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が" & -9999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                        Else
                            ' CDec keeps the scale of the text, so "12.50" reaches the check as
                            ' "12.50", trailing zero included. The column ID tells
                            ' CheckDecimalPointValue which column's rule applies.
                            iRtn = CheckDecimalPointValue(PO_newRow(PI_OneKmk.ID).ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If iRtn <> 0 Then
                                PO_blnErrFlg = True
                                ' -255 from CheckDecimalPointValue ends this function with -255.
                                ' Any other nonzero status only flags the row.
                                If iRtn = -255 Then
                                    GoTo FuncEnd
                                End If
                            End If
                        End If
                    Else
                        ' Blank or all-space input stores 0 and is not an error. Non-numeric text
                        ' leaves the column unassigned and flags the row.
                        If PI_sImpCol.Trim = "" Then
                            ' A blank quantity becomes 0, so a header key gets "0", the same text
                            ' as an explicit "0".
                            PO_newRow(PI_OneKmk.ID) = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If
                ' The unit name is limited to C_KEN4_LEN and may be blank.
                Case "TANI_NM"
                    PO_newRow(PI_OneKmk.ID) = PI_sImpCol.Trim
                    If Com06.Com06_StrCut(CStr(PO_newRow("TANI_NM")), C_KEN4_LEN, "L", False) <> CStr(PO_newRow("TANI_NM")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単位名称が" & C_KEN4_LEN & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' The unit price follows the quantity's pattern: IsNumeric on the raw text, CDec
                ' on the trimmed text, then range and decimal checks.
                Case "TANKA"
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow(PI_OneKmk.ID) = CDec(PI_sImpCol.Trim)
                        ' The unit price must lie within ±999,999,999. Blank and non-numeric input
                        ' are handled as for the quantity.
                        If CDec(PO_newRow(PI_OneKmk.ID)) > 999999999D Then
                            ' Example: "999999999.01" is over the limit and is rejected.
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単価が" & 999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                        ElseIf CDec(PO_newRow(PI_OneKmk.ID)) < -999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単価が" & -999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                        Else
                            ' A nonzero status flags the row, and only -255 ends the function.
                            iRtn = CheckDecimalPointValue(PO_newRow(PI_OneKmk.ID).ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If iRtn <> 0 Then
                                PO_blnErrFlg = True
                                If iRtn = -255 Then
                                    GoTo FuncEnd
                                End If
                            End If
                        End If
                    Else
                        ' A blank unit price stores 0 and adds no error.
                        If PI_sImpCol.Trim = "" Then
                            PO_newRow(PI_OneKmk.ID) = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単価が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If
                ' The amount has the widest range of the numeric columns, ±99,999,999,999.
                Case "KIN"
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow(PI_OneKmk.ID) = CDec(PI_sImpCol.Trim)
                        ' The amount must lie within ±99,999,999,999. Blank and non-numeric input
                        ' are handled as for the quantity.
                        If CDec(PO_newRow(PI_OneKmk.ID)) > 99999999999D Then
                            ' Example: "100000000000" has twelve digits, is over the limit and is
                            ' rejected.
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "金額が" & 99999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                        ElseIf CDec(PO_newRow(PI_OneKmk.ID)) < -99999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "金額が" & -99999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                        Else
                            ' Only values inside the range reach the decimal-place check.
                            iRtn = CheckDecimalPointValue(PO_newRow(PI_OneKmk.ID).ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If iRtn <> 0 Then
                                PO_blnErrFlg = True
                                If iRtn = -255 Then
                                    GoTo FuncEnd
                                End If
                            End If
                        End If
                    Else
                        If PI_sImpCol.Trim = "" Then
                            PO_newRow(PI_OneKmk.ID) = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "金額が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If
                ' The cost unit price uses the same steps and range as the unit price.
                Case "GENTANKA"
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow(PI_OneKmk.ID) = CDec(PI_sImpCol.Trim)
                        ' The cost unit price has the same ±999,999,999 range as the unit price.
                        If CDec(PO_newRow(PI_OneKmk.ID)) > 999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原単価が" & 999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                        ElseIf CDec(PO_newRow(PI_OneKmk.ID)) < -999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原単価が" & -999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                        Else
                            iRtn = CheckDecimalPointValue(PO_newRow(PI_OneKmk.ID).ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If iRtn <> 0 Then
                                PO_blnErrFlg = True
                                If iRtn = -255 Then
                                    GoTo FuncEnd
                                End If
                            End If
                        End If
                    Else
                        If PI_sImpCol.Trim = "" Then
                            PO_newRow(PI_OneKmk.ID) = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原単価が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If
                ' The cost uses the same steps and range as the amount.
                Case "GENKA"
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow(PI_OneKmk.ID) = CDec(PI_sImpCol.Trim)
                        ' The cost has the same ±99,999,999,999 range as the amount.
                        If CDec(PO_newRow(PI_OneKmk.ID)) > 99999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原価が" & 99999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                        ElseIf CDec(PO_newRow(PI_OneKmk.ID)) < -99999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原価が" & -99999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                        Else
                            iRtn = CheckDecimalPointValue(PO_newRow(PI_OneKmk.ID).ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If iRtn <> 0 Then
                                PO_blnErrFlg = True
                                If iRtn = -255 Then
                                    GoTo FuncEnd
                                End If
                            End If
                        End If
                    Else
                        If PI_sImpCol.Trim = "" Then
                            PO_newRow(PI_OneKmk.ID) = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原価が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If
                ' The delivery type is stored as its trimmed text, not converted to a number.
                Case "HAIT_KBN"
                    PO_newRow(PI_OneKmk.ID) = PI_sImpCol.Trim
                    If CStr(PO_newRow(PI_OneKmk.ID)) <> "" Then
                        ' The match is on exact text, so " 1000 " passes after trimming, while
                        ' "01000" and "1000.0" are rejected.
                        Select Case CStr(PO_newRow(PI_OneKmk.ID))
                            ' Only these four codes pass; a blank delivery type is allowed and
                            ' stored as "".
                            Case "1000", "2000", "4000", "9000"
                            Case Else
                                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "配達区分に規定外の値が指定されたため、インポートできません。")
                                PO_blnErrFlg = True
                        End Select
                    End If
                ' The planned return date is optional and only format-checked. It is not compared
                ' with the order or delivery date.
                Case "HENK_YMD"
                    PO_newRow(PI_OneKmk.ID) = PI_sImpCol.Trim
                    If PO_newRow(PI_OneKmk.ID).ToString = "" Then
                        '非必須のため処理しない
                    ElseIf Com06.Com06_CheckYmd(PO_newRow(PI_OneKmk.ID).ToString) <> 0 Then
                        ' An invalid return date flags the row, and its text stays in the column.
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "返却予定日が不正です。")
                        PO_blnErrFlg = True
                    End If
                ' IsNumeric tests the raw text and CInt the trimmed text, as in the Decimal
                ' columns.
                Case "HOSYO_NISSU"
                    If IsNumeric(PI_sImpCol) Then
                        ' CInt rounds half to even, so "2.5" becomes 2, "3.5" becomes 4, and
                        ' "99.4" passes as 99. Text beyond the Integer range makes CInt throw, and
                        ' the Catch returns -255.
                        PO_newRow(PI_OneKmk.ID) = CInt(PI_sImpCol.Trim)
                        ' The 0 to 99 range is checked after rounding.
                        If Not (CInt(PO_newRow(PI_OneKmk.ID)) >= 0 AndAlso _
                            CInt(PO_newRow(PI_OneKmk.ID)) <= 99) Then
                            ' Example: "-0.4" rounds to 0 and passes, while "100" and "-1" fall
                            ' outside 0 to 99 and are rejected.
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "保証日数が0～" & 99 & "の範囲ではないため、取込できません。")
                            PO_blnErrFlg = True
                        End If
                    Else
                        If PI_sImpCol.Trim = "" Then
                            ' A blank warranty-days value stores 0 without an error.
                            PO_newRow(PI_OneKmk.ID) = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "保証日数が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If
                ' The idle flag is stored as its trimmed text, so "01" passes and stays "01".
                Case "IDLE_VALID_FL"
                    PO_newRow(PI_OneKmk.ID) = PI_sImpCol.Trim
                    ' Same rule as the billing flag: blank, 0 or 1 pass, and non-numeric text
                    ' throws into the Catch instead of adding a row error.
                    If PO_newRow(PI_OneKmk.ID).ToString = "" OrElse _
                                    CInt(PO_newRow(PI_OneKmk.ID)) = 0 OrElse CInt(PO_newRow(PI_OneKmk.ID)) = 1 Then
                        '正常
                    Else
                        ' The message names the allowed values from the NoInput and Input members
                        ' of genmYuukyukbn.
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "遊休区分が「" & _
                                FKDef.genmYuukyukbn.NoInput & "」または「" & FKDef.genmYuukyukbn.Input & _
                                "」ではありません。")
                        PO_blnErrFlg = True
                    End If
                ' The remarks use a literal 40 and may be blank.
                Case "BIKOU"
                    PO_newRow(PI_OneKmk.ID) = PI_sImpCol.Trim
                    If Com06.Com06_StrCut(CStr(PO_newRow("BIKOU")), 40, "L", False) <> CStr(PO_newRow("BIKOU")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "備考が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If
                ' The supplier code is optional and uses the customer code's C_KEN14_LEN limit.
                Case "SIRSK_CD"
                    PO_newRow(PI_OneKmk.ID) = PI_sImpCol.Trim
                    If CStr(PO_newRow(PI_OneKmk.ID)) <> "" Then
                        iRtn = CheckCode(CStr(PO_newRow(PI_OneKmk.ID)), PO_ImpErrLst, PI_Row, "仕入先", PO_ErrMsg)
                        If iRtn <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        If Com06.Com06_StrCut(CStr(PO_newRow("SIRSK_CD")), C_KEN14_LEN, "L", False) <> CStr(PO_newRow("SIRSK_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "仕入先コードが" & C_KEN14_LEN & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        ' The code is read back from the "SIRSK_CD" column, which here is the same
                        ' column as PI_OneKmk.ID.
                        Dim RtnSts As Integer = AddToSirskLst(CStr(PO_newRow("SIRSK_CD")), g_SirskLst, wk_TokskIdx, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If RtnSts <> 0 Then
                            If RtnSts = 15 Then  'C_DB_NON_RECORD:該当データが存在しない」旨のｱｯｾﾝﾌﾞﾘのｴﾗｰLEVEL
                                ' Cleared so that a supplier code missing from the master leaves
                                ' "" in the row and in any key.
                                PO_newRow(PI_OneKmk.ID) = ""
                                ' Only the flag is set here. The index column is still written
                                ' below.
                                PO_blnErrFlg = True
                            Else
                                ' The supplier code is cleared on every failing status, including
                                ' this -255 exit, where the index column is not written.
                                PO_newRow(PI_OneKmk.ID) = ""
                                ' The row keeps "" in SIRSK_CD when the function returns -255.
                                GoTo FuncEnd
                            End If
                        End If
                    End If
                    ' A blank or cleared supplier code writes whatever wk_TokskIdx holds, which is
                    ' -1 when no lookup ran.
                    PO_newRow("SirskLstIdx") = wk_TokskIdx
                    wk_TokskIdx = -1
                    ' The use flag comes from the SirskMst of the g_SirskLst entry at the stored
                    ' position.
                    If CInt(PO_newRow("SirskLstIdx")) >= 0 AndAlso _
                        g_SirskLst(CInt(PO_newRow("SirskLstIdx"))).SirskMst.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "仕入先の使用区分が「使用する」ではありません。")
                        PO_blnErrFlg = True
                    End If
                ' The check mark is the only Case that can store either an Integer or a String,
                ' depending on the input.
                Case "CHECK_MK"
                    Select Case PI_sImpCol.Trim
                        ' A blank stores the integer 0, so a header key gets "0", the same text as
                        ' an explicit "0".
                        Case ""
                            '空ならスルー
                            PO_newRow(PI_OneKmk.ID) = 0
                        Case "0", "1"
                            ' "0" and "1" are stored as the text itself. A blank and an invalid
                            ' value both store 0, but only the invalid one flags the row.
                            PO_newRow(PI_OneKmk.ID) = PI_sImpCol.Trim
                        ' Any value other than blank, "0" or "1" adds the error, for example "2"
                        ' or "yes".
                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "チェックマークが不正です。")
                            PO_newRow(PI_OneKmk.ID) = 0
                            PO_blnErrFlg = True
                    End Select
                ' The basic-fee columns repeat the unit-price and amount pattern under IDs that
                ' start with "[Kihon]".
                Case "[Kihon]TANKA"
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow(PI_OneKmk.ID) = CDec(PI_sImpCol.Trim)
                        ' The basic-fee unit price has the same ±999,999,999 range as the unit
                        ' price.
                        If CDec(PO_newRow(PI_OneKmk.ID)) > 999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "基本料単価が" & 999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                        ElseIf CDec(PO_newRow(PI_OneKmk.ID)) < -999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "基本料単価が" & -999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                        Else
                            ' The ID passed here keeps its [Kihon] prefix, so
                            ' CheckDecimalPointValue receives "[Kihon]TANKA", not "TANKA".
                            iRtn = CheckDecimalPointValue(PO_newRow(PI_OneKmk.ID).ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If iRtn <> 0 Then
                                PO_blnErrFlg = True
                                If iRtn = -255 Then
                                    GoTo FuncEnd
                                End If
                            End If
                        End If
                    Else
                        If PI_sImpCol.Trim = "" Then
                            PO_newRow(PI_OneKmk.ID) = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "基本料単価が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If
                ' The basic-fee amount uses the amount's steps, with "[Kihon]KIN" as the ID.
                Case "[Kihon]KIN"
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow(PI_OneKmk.ID) = CDec(PI_sImpCol.Trim)
                        ' The basic-fee amount has the same ±99,999,999,999 range as the amount.
                        If CDec(PO_newRow(PI_OneKmk.ID)) > 99999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "基本料金額が" & 99999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                        ElseIf CDec(PO_newRow(PI_OneKmk.ID)) < -99999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "基本料金額が" & -99999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                        Else
                            iRtn = CheckDecimalPointValue(PO_newRow(PI_OneKmk.ID).ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If iRtn <> 0 Then
                                PO_blnErrFlg = True
                                If iRtn = -255 Then
                                    GoTo FuncEnd
                                End If
                            End If
                        End If
                    Else
                        If PI_sImpCol.Trim = "" Then
                            PO_newRow(PI_OneKmk.ID) = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "基本料金額が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If
                ' The basic-fee cost unit price uses the unit price's ±999,999,999 range.
                Case "[Kihon]GENTANKA"
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow(PI_OneKmk.ID) = CDec(PI_sImpCol.Trim)
                        If CDec(PO_newRow(PI_OneKmk.ID)) > 999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "基本料原単価が" & 999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                        ElseIf CDec(PO_newRow(PI_OneKmk.ID)) < -999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "基本料原単価が" & -999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                        Else
                            iRtn = CheckDecimalPointValue(PO_newRow(PI_OneKmk.ID).ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If iRtn <> 0 Then
                                PO_blnErrFlg = True
                                If iRtn = -255 Then
                                    GoTo FuncEnd
                                End If
                            End If
                        End If
                    Else
                        If PI_sImpCol.Trim = "" Then
                            PO_newRow(PI_OneKmk.ID) = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "基本料原単価が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If
                ' The basic-fee cost uses the amount's ±99,999,999,999 range.
                Case "[Kihon]GENKA"
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow(PI_OneKmk.ID) = CDec(PI_sImpCol.Trim)
                        If CDec(PO_newRow(PI_OneKmk.ID)) > 99999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "基本料原価が" & 99999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                        ElseIf CDec(PO_newRow(PI_OneKmk.ID)) < -99999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "基本料原価が" & -99999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                        Else
                            iRtn = CheckDecimalPointValue(PO_newRow(PI_OneKmk.ID).ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If iRtn <> 0 Then
                                PO_blnErrFlg = True
                                If iRtn = -255 Then
                                    GoTo FuncEnd
                                End If
                            End If
                        End If
                    Else
                        If PI_sImpCol.Trim = "" Then
                            PO_newRow(PI_OneKmk.ID) = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "基本料原価が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If
            End Select

            ' Header-key values are appended with no separator, in the order the caller passes the
            ' columns, and after validation. A code cleared to "" or a -1 sentinel therefore
            ' becomes part of the key. The value is appended even when the row was flagged, but
            ' not on the -255 paths. Example: "A01" then "5" gives "A015", the same key as "A0"
            ' then "15".
            If PI_OneKmk.isHdCol Then
                ' Numbers are appended in their ToString form. For example, a quantity stored as
                ' 12.50 adds "12.50", and a rejected SIME_TYPE adds "-1".
                PO_strImpKey = PO_strImpKey & PO_newRow(PI_OneKmk.ID).ToString
            End If

            'ok
            RtnCode = 0
        Catch ex As Exception
            ' Frame 0 is this method, so the message ends with this module's type and
            ' ReadImportDataToNewRow_Jyu. RtnCode is left at -255, and control falls through to
            ' FuncEnd.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' This assignment replaces whatever PO_ErrMsg held, including any text a helper wrote
            ' earlier in this call.
            PO_ErrMsg = ex.Message & vbCrLf _
                        & vbCrLf _
                        & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                        & sf.GetMethod().Name
        End Try

' Every exit passes this label: normal completion with 0, each GoTo FuncEnd, and a fall-through
' from the Catch, the last two with -255.
FuncEnd:
        ' Assigning to the function name sets the return value, which is 0 or -255.
        ReadImportDataToNewRow_Jyu = RtnCode
    End Function

End Module
