' Refreshes cost prices, taxes and copy-state on a quote whose header and line records live in
' m_MitNew and whose lines are shown in spd1_Main, where each record takes DanSuu sheet rows. The
' grid pass reads each record's fields, looks up a last-purchase or warehouse moving-average cost
' as of a given date, and writes a signed cost back to the cell. The list passes work on
' m_MitNew.Bd. They recompute line taxes, add them into the shared per-rate totals in
' MDL_Main.g_TotalByZeirit, and move tax lines out into m_TaxLineOldData. Copy-add clears identity
' and stamp fields before the grid is rebuilt from the list with SetSpdFromList.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model

Partial Public Class FRM_D01_001
    Inherits MiteRio.FRM_COM01_001

    ''' <summary>
    ''' Recomputes the cost price of every record in the grid as of PI_GenkaKjnYmd and returns how
    ''' many records not marked for deletion got a changed cost cell. Any lookup failure stops the
    ''' loop early. The count so far is still returned, and the message is shown in Finally.
    ''' </summary>
    Private Function SpdResetGenTnk_AllLine(ByVal PI_GenkaKjnYmd As String) As Integer
        Dim decGenTnk As Decimal
        Dim decLastSirTnk As Decimal
        Dim decSoukoAvgTnk As Decimal
        Dim blnChanged As Boolean
        Dim strErrMsg As String = ""
        Dim intChgCnt As Integer = 0

        Try
            Dim intRow As Integer
            ' When row adding is allowed, the last DanSuu rows are the blank entry record and are
            ' left out. With 6 rows, DanSuu 2 and RowAdd: intMaxRow = 5 - 2 = 3, and the loop runs
            ' 0 to 2 step 2, so it visits rows 0 and 2 and skips 4.
            Dim intMaxRow As Integer = spd1_Main.RowCount - 1
            If m_GamenKyoka.RowAdd Then
                intMaxRow = intMaxRow - m_SpdInfo.DanSuu
            End If

            Dim blnCheck As Boolean
            Dim strDenkuCd As String
            Dim strHinCd As String
            Dim strSoukoCd As String
            Dim intDenkuIdx As Integer
            Dim decHinGenTnk As Decimal
            Dim enmHinSyuBnr As FKDef.genmHinSyuBnr
            Dim enmGenkaHou As FKDef.genmGenkaHou

            With m_SpdInfo
                For intRow = 0 To intMaxRow - .DanSuu + 1 Step .DanSuu
                    blnCheck = SpdComm.GetCellValue_Boolean(spd1_Main, intRow + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu)
                    strDenkuCd = SpdComm.GetCellValue_String(spd1_Main, intRow + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)
                    intDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuMit, strDenkuCd)
                    strHinCd = SpdComm.GetCellValue_String(spd1_Main, intRow + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu)
                    ' The warehouse code is read only when warehouse management is enabled;
                    ' otherwise it stays empty.
                    If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                        strSoukoCd = SpdComm.GetCellValue_String(spd1_Main, intRow + .Fld(fldId.SOUKO_CD).Dan, .Fld(fldId.SOUKO_CD).Retu)
                    Else
                        strSoukoCd = ""
                    End If
                    enmHinSyuBnr = CType(SpdComm.GetCellValue_Integer(spd1_Main, intRow + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu), FKDef.genmHinSyuBnr)
                    SpdComm.GetCellValue_Integer(spd1_Main, intRow + .Fld(fldId.ZEIRIT).Dan, .Fld(fldId.ZEIRIT).Retu)
                    enmGenkaHou = CType(SpdComm.GetCellValue_Integer(spd1_Main, intRow + .Fld(fldId.Hin_GENKA_HOU).Dan, .Fld(fldId.Hin_GENKA_HOU).Retu), FKDef.genmGenkaHou)
                    decHinGenTnk = SpdComm.GetCellValue_Decimal(spd1_Main, intRow + .Fld(fldId.GenTnk_Standard).Dan, .Fld(fldId.GenTnk_Standard).Retu)

                    ' Records with no item code, or with no cost method (value 0), are skipped
                    ' entirely. Their cells are left untouched.
                    If strHinCd <> "" AndAlso enmGenkaHou <> 0 Then
                        ' The item's standard cost is the default, and it is kept when the method
                        ' matches neither case below.
                        decGenTnk = decHinGenTnk
                        Select Case enmGenkaHou
                            Case FKDef.genmGenkaHou.LastSir
                                ' A non-zero return is a failure; strErrMsg is filled by the
                                ' lookup and shown in Finally.
                                If FK08.FK08_GetLastSirTnk(strHinCd, PI_GenkaKjnYmd, decLastSirTnk, strErrMsg) <> 0 Then
                                    Exit Try
                                End If
                                ' The looked-up value is also stored in its own cell, so the
                                ' record keeps each cost candidate alongside the chosen one.
                                SpdComm.SetCellValue_Decimal(spd1_Main, intRow + .Fld(fldId.GenTnk_LastSir).Dan, .Fld(fldId.GenTnk_LastSir).Retu, decLastSirTnk, False)
                                decGenTnk = decLastSirTnk

                            Case FKDef.genmGenkaHou.SoukoMovingAvg
                                If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                                    ' Only -255 is treated as a failure here; other return values
                                    ' carry on with whatever decSoukoAvgTnk holds.
                                    If FK11.FK11_CalcSoukoAvgTnk(0, strSoukoCd, strHinCd, PI_GenkaKjnYmd, decSoukoAvgTnk, strErrMsg) = -255 Then
                                        Exit Try
                                    End If
                                    SpdComm.SetCellValue_Decimal(spd1_Main, intRow + .Fld(fldId.GenTnk_SoukoAvg).Dan, .Fld(fldId.GenTnk_SoukoAvg).Retu, decSoukoAvgTnk, False)
                                    decGenTnk = decSoukoAvgTnk
                                    ' A zero average means no usable average, so the standard cost
                                    ' is used instead.
                                    If decGenTnk = 0 Then
                                        decGenTnk = decHinGenTnk
                                    End If
                                End If
                        End Select

                        ' Only C10 records with an item kind below 101 get their cost cell
                        ' rewritten; the recomputed value is discarded for all others.
                        If strDenkuCd = "C10" AndAlso enmHinSyuBnr < 101 Then
                            ' The sign comes from the slip-kind master, not from the looked-up
                            ' cost. A cost of -150 with TANKA_FUGO -1 becomes 150 * -1 = -150;
                            ' with TANKA_FUGO 1 it becomes 150.
                            decGenTnk = Math.Abs(decGenTnk) * m_DenkuMit(intDenkuIdx).TANKA_FUGO
                            SpdComm.SetCellValue_Decimal(spd1_Main, intRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu, decGenTnk, blnChanged)
                            ' blnChanged, as left by the set call, decides whether the dependent
                            ' recalculation runs. Unchanged cells cost nothing and are not
                            ' counted.
                            If blnChanged Then
                                SpdInput_On_GenTanka(intRow, False)
                                If Not blnCheck Then
                                    intChgCnt = intChgCnt + 1
                                End If
                            End If
                        End If
                    End If
                Next
            End With

        Catch ex As Exception
            ' Frame 0 of a stack trace built here is this method, so the message names this class
            ' and method after the exception text.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intChgCnt
    End Function

    ''' <summary>
    ''' Refreshes cost candidates and line taxes for every non-tax record in m_MitNew.Bd, adds them
    ''' to the per-rate totals, then removes tax lines into m_TaxLineOldData. It returns 0 on
    ''' success and -255 otherwise. g_TotalByZeirit is only added to here, never cleared.
    ''' </summary>
    Private Function PullOutTaxInfoFromBdList(ByRef PO_ErrMsg As String) As Integer
        Dim intRet As Integer = -255
        Dim typBd As CLS_D01_Mit.gtypMitBd = Nothing
        Dim lstTaxSeq As New List(Of Integer)

        Try
            PO_ErrMsg = ""

            For intIdx As Integer = 0 To m_MitNew.Bd.Count - 1
                typBd = m_MitNew.Bd(intIdx)
                ' Lines numbered at or beyond the tax line threshold are tax lines. Only their
                ' sequence numbers are noted here, so the list is not changed while it is being
                ' walked.
                If typBd.LINE_NO >= FK01.gunyTAX_LAST_LINE_NO Then
                    lstTaxSeq.Add(typBd.MMEI_SEQ)
                Else
                    Select Case typBd.DENKU_CD
                        Case "C10", "C12", "C13"
                            ' The standard cost is reset from the item's tax-excluded standard
                            ' cost. The two lookup results below are zeroed when the item's cost
                            ' method does not call for them.
                            typBd.GenTnk_Standard = typBd.Hin_HGEN_TNK_NUKI

                            If typBd.Hin_GENKA_HOU = FKDef.genmGenkaHou.LastSir Then
                                ' On failure the loop stops with intRet still -255. Records
                                ' already processed stay written back, and their amounts stay in
                                ' the totals.
                                If FK08.FK08_GetLastSirTnk(typBd.HIN_CD, m_KjnDate.GenkaKjnYmd, typBd.GenTnk_LastSir, PO_ErrMsg) <> 0 Then
                                    Exit Try
                                End If
                            Else
                                typBd.GenTnk_LastSir = 0
                            End If

                            If typBd.Hin_GENKA_HOU = FKDef.genmGenkaHou.SoukoMovingAvg AndAlso FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                                If FK11.FK11_CalcSoukoAvgTnk(0, typBd.SOUKO_CD, typBd.HIN_CD, m_KjnDate.GenkaKjnYmd, typBd.GenTnk_SoukoAvg, PO_ErrMsg) = -255 Then
                                    Exit Try
                                End If
                            Else
                                typBd.GenTnk_SoukoAvg = 0
                            End If

                            ' Line tax is recomputed only when the quote's tax handling is per
                            ' slip, exclusive or inclusive. The call itself is given m_Target's
                            ' flag and the customer's tax rounding flag.
                            If m_MitNew.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto OrElse m_MitNew.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                                FK22.FK22_AutoCalc_LineZei(typBd.KIN, m_Target.TAX_PROC_FL, m_Toksk.TAX_HSU_FL, typBd.ZEIRIT, typBd.ZEIOFF, typBd.ZEI, "エラー表示する")
                            End If

                            ' Only lines with LOSS_FL 0 count toward the per-rate totals. A linked
                            ' base line, when present, is added as its own entry.
                            If typBd.LOSS_FL = 0 Then
                                FK22.FK22_AddToTotalByZeirit(MDL_Main.g_TotalByZeirit, typBd.KAZEI_CD, typBd.KAZEI_RM, typBd.ZEIRIT, typBd.KIN, typBd.ZEIOFF, typBd.ZEI)
                                With typBd.KihonLine
                                    If .ExistLine Then
                                        FK22.FK22_AddToTotalByZeirit(MDL_Main.g_TotalByZeirit, .KAZEI_CD, .KAZEI_RM, .ZEIRIT, .KIN, .ZEIOFF, .ZEI)
                                    End If
                                End With
                            End If
                    End Select
                End If
                ' The edited local copy is written back at the same index, so the changes are kept
                ' even when the element type is a value type.
                m_MitNew.Bd(intIdx) = typBd
            Next

            If lstTaxSeq.Count > 0 Then
                For intSeqIdx As Integer = 0 To lstTaxSeq.Count - 1
                    ' For each noted sequence, the list is searched from the end, and only the
                    ' first match found is moved and removed. The backward search keeps the
                    ' indexes still to be checked valid after RemoveAt.
                    For intBdIdx As Integer = m_MitNew.Bd.Count - 1 To 0 Step -1
                        Dim typTaxBd As CLS_D01_Mit.gtypMitBd = Nothing
                        typTaxBd = m_MitNew.Bd(intBdIdx)
                        If typTaxBd.MMEI_SEQ = lstTaxSeq(intSeqIdx) Then
                            m_TaxLineOldData.Add(typTaxBd)
                            m_MitNew.Bd.RemoveAt(intBdIdx)
                            Exit For
                        End If
                    Next
                Next
            End If

            ' The slip-level tax is worked out from the accumulated per-rate totals only for
            ' inclusive per-slip handling.
            If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                FK22.FK22_CalcDenpyoZei(m_Target.TAX_PROC_FL, m_Toksk.TAX_HSU_FL, MDL_Main.g_TotalByZeirit, False)
            End If

            intRet = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try

        Return intRet
    End Function

    ''' <summary>
    ''' Overwrites the header's customer fields from m_Toksk, then re-reads the staff member to
    ''' refresh staff, section and business fields. It returns 0 on success and -255 otherwise.
    ''' </summary>
    Private Function ReplaceHdFields_ForTokskChanging(ByRef PO_ErrMsg As String) As Integer
        Dim intRet As Integer = -255

        Try
            With m_MitNew
                .TOKSK_CD = m_Toksk.CD.Trim()
                .TOKSK_NM1 = m_Toksk.NM1.Trim()
                .TOKSK_NM2 = m_Toksk.NM2.Trim()
                .TOKSK_RM = m_Toksk.RM.Trim()
                .M32_CNTER = m_Toksk.CNTER
                .M32_TAN_CD = m_Toksk.EIG_TNT_CD.Trim()
                .M32_KNG_HSU_FL = m_Toksk.KNG_HSU_FL
                .M32_TAX_HSU_FL = m_Toksk.TAX_HSU_FL
                ' Unless staff input follows the logged-in user, the header staff becomes the
                ' customer's sales staff.
                If FK01.gunyINP_TAN_KBN <> FKDef.genmInpTanKbn.Login Then
                    .TAN_CD = Trim(m_Toksk.EIG_TNT_CD)
                End If

                ' A negative search result ends with -255; this method does not assign PO_ErrMsg
                ' on that path.
                If FK02.FK02_Search_Tanto(.TAN_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "") < 0 Then
                    Exit Try
                End If
                ' The search leaves its result in the shared FK02.gusrFK02_Tanto, so it must be
                ' read right after the search succeeds.
                m_Tanto = FK02.gusrFK02_Tanto
                .TAN_RM = m_Tanto.TAN_RM
                .BUKA_CD = m_Tanto.BUKA_CD
                .JIGYOU_CD = m_Tanto.JIGYOU_CD
                .JIGYOU_RM = m_Tanto.JIGYOU_RM

                ' The site code and the customer's slip number are cleared so they do not carry
                ' over to the new customer.
                .GENBA_CD = ""
                .GOTANTOU = m_Toksk.GOTANTOU.Trim()
                .TOKSK_TNO = ""
            End With

            intRet = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try

        Return intRet
    End Function

    ''' <summary>
    ''' Resets the header's data number, quote number, flags, stamps and counters so that the copy
    ''' is treated as a new quote. The line sequence counter restarts at 0, which matches
    ''' ClearBd_ForCopyAdd zeroing each line's MMEI_SEQ.
    ''' </summary>
    Private Function ClearHd_ForCopyAdd(ByRef PO_ErrMsg As String) As Integer
        Dim intRet As Integer = -255

        Try
            PO_ErrMsg = ""

            With m_MitNew
                .MDATA_NO = 0
                .MIT_NO = ""
                .JYU_RELAY_FL = FKDef.genmJyuRelayFl.Nasi
                .CHECK_FL = 0
                .DENHA_FL = 0
                .TRK_YMD = ""
                .MNT_YMD = ""
                .CHG_YMD = ""
                .INPMAN = ""
                .CNTER = -1
                .RelayJyuCnt = 0
                .Max_MMEI_SEQ = 0
            End With

            intRet = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try

        Return intRet
    End Function

    ''' <summary>
    ''' Prepares every line for copy-add. It zeroes the sequence number, clears the stamps, and sets
    ''' CNTER to -1 like the header. C10, C12 and C13 lines get the not-lost and still-quoted
    ''' states, and all other slip kinds get the not-applicable state for both flags.
    ''' </summary>
    Private Function ClearBd_ForCopyAdd(ByRef PO_ErrMsg As String) As Integer
        Dim intRet As Integer = -255
        Dim typBd As CLS_D01_Mit.gtypMitBd = Nothing

        Try
            PO_ErrMsg = ""

            For intIdx As Integer = 0 To m_MitNew.Bd.Count - 1
                typBd = m_MitNew.Bd(intIdx)
                typBd.MMEI_SEQ = 0
                Select Case typBd.DENKU_CD
                    Case "C10", "C12", "C13"
                        typBd.LOSS_FL = FKDef.genmMitLossFl.NotSittyu
                    Case Else
                        typBd.LOSS_FL = FKDef.genmMitLossFl.Taisyogai
                End Select
                Select Case typBd.DENKU_CD
                    Case "C10", "C12", "C13"
                        typBd.JYU_SUMI_FL = FKDef.genmJyuSumiFl.MitumoriZan
                    Case Else
                        typBd.JYU_SUMI_FL = FKDef.genmJyuSumiFl.Taisyogai
                End Select
                typBd.TRK_YMD = ""
                typBd.MNT_YMD = ""
                typBd.CHG_YMD = ""
                typBd.INPMAN = ""
                typBd.CNTER = -1
                m_MitNew.Bd(intIdx) = typBd
            Next

            intRet = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try

        Return intRet
    End Function

    ''' <summary>
    ''' Copy-add variant of PullOutTaxInfoFromBdList. Line tax is recomputed for C10, C12 and C13
    ''' lines whatever the tax handling, and costs are not looked up. Tax lines are removed by
    ''' index, PO_ExistTaxLine reports whether any were found, and no slip-level tax is calculated
    ''' here.
    ''' </summary>
    Private Function PullOutTaxInfoFromBdList_ForCopyAdd(ByRef PO_ExistTaxLine As Boolean, ByRef PO_ErrMsg As String) As Integer
        Dim intRet As Integer = -255
        Dim typBd As CLS_D01_Mit.gtypMitBd = Nothing
        Dim lstTaxIdx As New List(Of Integer)

        Try
            PO_ExistTaxLine = False
            PO_ErrMsg = ""

            For intIdx As Integer = 0 To m_MitNew.Bd.Count - 1
                typBd = m_MitNew.Bd(intIdx)
                If typBd.LINE_NO >= FK01.gunyTAX_LAST_LINE_NO Then
                    ' The index is stored instead of the sequence number, since ClearBd_ForCopyAdd
                    ' may already have zeroed every MMEI_SEQ.
                    lstTaxIdx.Add(intIdx)
                Else
                    Select Case typBd.DENKU_CD
                        Case "C10", "C12", "C13"
                            FK22.FK22_AutoCalc_LineZei(typBd.KIN, m_Target.TAX_PROC_FL, m_Toksk.TAX_HSU_FL, typBd.ZEIRIT, typBd.ZEIOFF, typBd.ZEI, "エラー表示する")

                            If typBd.LOSS_FL = 0 Then
                                FK22.FK22_AddToTotalByZeirit(MDL_Main.g_TotalByZeirit, typBd.KAZEI_CD, typBd.KAZEI_RM, typBd.ZEIRIT, typBd.KIN, typBd.ZEIOFF, typBd.ZEI)
                                With typBd.KihonLine
                                    If .ExistLine Then
                                        FK22.FK22_AddToTotalByZeirit(MDL_Main.g_TotalByZeirit, .KAZEI_CD, .KAZEI_RM, .ZEIRIT, .KIN, .ZEIOFF, .ZEI)
                                    End If
                                End With
                            End If
                    End Select
                    m_MitNew.Bd(intIdx) = typBd
                End If
            Next

            If lstTaxIdx.Count > 0 Then
                PO_ExistTaxLine = True
                ' Indexes were gathered in ascending order, so removing from the last one down
                ' keeps the earlier ones valid. With indexes 3 and 5, index 5 goes first, then 3.
                ' m_TaxLineOldData therefore receives the tax lines in reverse order.
                For intTaxIdx As Integer = lstTaxIdx.Count - 1 To 0 Step -1
                    Dim typTaxBd As CLS_D01_Mit.gtypMitBd = Nothing
                    typTaxBd = m_MitNew.Bd(lstTaxIdx(intTaxIdx))
                    m_TaxLineOldData.Add(typTaxBd)
                    m_MitNew.Bd.RemoveAt(lstTaxIdx(intTaxIdx))
                Next
            End If

            intRet = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try

        Return intRet
    End Function

    ''' <summary>
    ''' Shows a lookup list of quotes and returns through PO_SelIdx the chosen position. Rows are
    ''' built in PI_DataLst order, so that position indexes PI_DataLst directly. It returns 0 only
    ''' when the lookup reports 0.
    ''' </summary>
    Private Function ShowSansyoForMitNo(ByVal PI_DataLst As List(Of CLS_D01_Mit.gtypMitHd), ByRef PO_SelIdx As Integer) As Integer
        Dim intRet As Integer = -255
        Dim strErrMsg As String = ""
        Dim typColStyles As FK05.gtypFK05ColStyles = Nothing
        Dim lstData As New List(Of FK05.gtypFK05Data)
        Dim typData As FK05.gtypFK05Data = Nothing

        Try
            PO_SelIdx = 0

            typColStyles.Initialize()
            ' The first three columns stay fixed while the rest scroll horizontally.
            typColStyles.FrozenColCnt = 3
            With typColStyles.Col_0
                .Title = "見積データNo"
                .HAlign = CellHorizontalAlignment.Right
                ' The data number column has width 0, so it is carried in the row but does not
                ' take up visible space.
                .Width = 0
                .Visible = True
            End With
            With typColStyles.Col_1
                .Title = "見積No"
                .HAlign = CellHorizontalAlignment.Right
                .Width = 70
                .Visible = True
            End With
            With typColStyles.Col_2
                .Title = "見積日"
                .HAlign = CellHorizontalAlignment.Center
                .Width = 80
                .Visible = True
            End With
            With typColStyles.Col_3
                .Title = "状況"
                .HAlign = CellHorizontalAlignment.Center
                .Width = 40
                .Visible = True
            End With
            With typColStyles.Col_4
                .Title = "得意先略名"
                .HAlign = CellHorizontalAlignment.Left
                .Width = 160
                .Visible = True
            End With
            With typColStyles.Col_5
                .Title = "現場名１"
                .HAlign = CellHorizontalAlignment.Left
                .Width = 230
                .Visible = True
            End With
            With typColStyles.Col_6
                .Title = "件名"
                .HAlign = CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With
            With typColStyles.Col_7
                .Title = "担当者略名"
                .HAlign = CellHorizontalAlignment.Left
                .Width = 80
                .Visible = True
            End With

            With lstData
                .Clear()
                For intIdx As Integer = 0 To PI_DataLst.Count - 1
                    ' The row record is reused and re-initialised on every pass, so values from
                    ' the previous quote do not leak into fields left unset.
                    typData.Initialize()
                    typData.Fld_0 = CStr(PI_DataLst(intIdx).MDATA_NO)
                    typData.Fld_1 = PI_DataLst(intIdx).MIT_NO
                    typData.Fld_2 = PI_DataLst(intIdx).DEN_YMD
                    ' Only 8-character dates are reformatted with slashes; any other length is
                    ' shown as stored.
                    If typData.Fld_2.Length = 8 Then
                        typData.Fld_2 = Com06.ToYMDFormat(typData.Fld_2, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                    End If
                    ' States other than these three leave the status column as Initialize set it.
                    Select Case PI_DataLst(intIdx).MIT_STATE
                        Case FKDef.genmMitState.Mitumori
                            typData.Fld_3 = "見積"
                        Case FKDef.genmMitState.KariMitumori
                            typData.Fld_3 = "仮見積"
                        Case FKDef.genmMitState.Sittyu
                            typData.Fld_3 = "失注"
                    End Select
                    typData.Fld_4 = PI_DataLst(intIdx).TOKSK_RM
                    typData.Fld_5 = PI_DataLst(intIdx).GENBA_NM1
                    typData.Fld_6 = PI_DataLst(intIdx).KENMEI
                    typData.Fld_7 = PI_DataLst(intIdx).TAN_RM
                    .Add(typData)
                Next
            End With

            If FK05.ShowSansyo(Me, "見積No", typColStyles, lstData, PO_SelIdx) <> 0 Then
                Exit Try
            End If

            intRet = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRet
    End Function

    ''' <summary>
    ''' Loads the customer with the given code into m_Toksk and its related record into m_Seqsk,
    ''' after resetting these and the site record. It returns 0 on success, 15 when the lookup
    ''' returns 15, and -255 for any other failure. After a failure m_Toksk stays in its initialised
    ''' state.
    ''' </summary>
    Private Function GetTokskStruct(ByVal PI_TokskCd As String, ByVal PI_FindSiyoKbn As MstDef.defFindSiyoKbn) As Integer
        Dim intRet As Integer = -255
        Dim intSts As Integer
        Dim strErrMsg As String = ""

        Try
            m_Toksk.Initialize(False)
            m_Seqsk.Initialize(False)
            m_GenbaRec.Initialize()

            intSts = m_clsToksk.GetOneToksk(PI_TokskCd, strErrMsg, PI_FindSiyoKbn)
            If intSts = 0 Then
                m_Toksk = m_clsToksk.myData
            Else
                ' Status 15 is passed through unchanged so the caller can tell it apart. The
                ' lookup's message, if any, is still shown in Finally.
                If intSts = 15 Then
                    intRet = 15
                End If
                Exit Try
            End If

            m_Seqsk = m_clsToksk.OyaData

            intRet = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRet
    End Function

    ''' <summary>
    ''' Rebuilds the grid from PI_Bd, one record per list entry, and adds a blank entry record when
    ''' row adding is allowed. It locks all cells when editing is not allowed, then puts the cursor
    ''' and editor on the first record's slip-kind name cell.
    ''' </summary>
    Private Function SetSpdFromList(ByVal PI_Bd As List(Of CLS_D01_Mit.gtypMitBd), ByRef PO_ErrMsg As String) As Integer
        Dim intRet As Integer = -255

        Try
            PO_ErrMsg = ""

            ' All existing rows are dropped first, so records can be placed at computed offsets
            ' from row 0.
            spd1_Main.RowCount = 0

            Dim intIdx As Integer
            Dim intRow As Integer
            For intIdx = 0 To PI_Bd.Count - 1
                SpdAddNewRow(spd1_Main.RowCount)
                ' This offset assumes each SpdAddNewRow call appends one record of DanSuu rows.
                ' With DanSuu 2, the entry at index 2 starts at row 4.
                intRow = intIdx * m_SpdInfo.DanSuu
                ' A failure on one record stops the rebuild, leaving the grid partly filled and
                ' the rest of this method, locking included, undone.
                If SetSpd_OneLine(intRow, PI_Bd(intIdx), PO_ErrMsg) <> 0 Then
                    Exit Try
                End If
            Next

            If m_GamenKyoka.RowAdd Then
                SpdAddNewRow(spd1_Main.RowCount)
            End If

            If Not m_GamenKyoka.EditValue Then
                With spd1_Main
                    If .RowCount > 0 Then
                        ' The lock covers only the displayed columns, 0 to ColCnt_Dsp - 1; the
                        ' range runs through the entry record, since it was added just above.
                        .Cells(0, 0, .RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1).Locked = True
                        SpdComm.SetCellState(spd1_Main, 0, 0, .RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1, SpdComm.genmCellState.UnEditable_Skip)
                    End If
                End With
            End If

            If spd1_Main.RowCount > 0 Then
                With spd1
                    Dim intActRow As Integer = 0
                    Dim intActCol As Integer = 0
                    With .ActiveSheet
                        ' The first positioning goes to the first cell past any frozen rows and
                        ' columns, and the view is scrolled to it.
                        If .FrozenRowCount > 0 Then
                            intActRow = .FrozenRowCount
                        End If
                        If .FrozenColumnCount > 0 Then
                            intActCol = .FrozenColumnCount
                        End If
                        .SetActiveCell(intActRow, intActCol)
                    End With
                    .ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                End With

                With spd1
                    With m_SpdInfo.Fld(fldId.DENKU_RM)
                        ' The cursor then goes to the slip-kind name field of the first record.
                        ' m_curRow and m_curCol are kept so ShowEditor and later cursor handling
                        ' agree on the current cell.
                        m_curRow = 0 + .Dan
                        m_curCol = .Retu
                    End With
                    .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                    .ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                End With
                ShowEditor(m_curRow, m_curCol, False, False)
            End If

            intRet = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try

        Return intRet
    End Function

End Class
