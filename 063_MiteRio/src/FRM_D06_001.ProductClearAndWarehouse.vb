' Clears and recomputes per-entry values in the main spreadsheet of this form when an entry's item
' or warehouse changes. Both routines find each cell by adding a field's Dan row offset from
' m_SpdInfo to the entry's first row and using the field's Retu column, so one entry can span
' several sheet rows. The item-clear routine resets the item-derived cells, then reapplies cell
' state and, on request, totals. The warehouse routine fetches a warehouse average cost unit price
' and, for some slip codes and item kinds, writes it into the cost unit price and hands on to
' SpdInput_On_GenTanka. Both routines catch exceptions and report them in a message box instead of
' rethrowing.
Imports FarPoint.Win
Imports Microsoft

Partial Public Class FRM_D06_001

    Inherits FRM_COM01_001

    ''' <summary>
    ''' Resets one entry's item-dependent cells to blanks, zeros or False, starting at sheet row
    ''' PI_FirstRow, so no value from the previous item is left behind. Passing False for
    ''' PI_RefreshTotal skips the totals recalculation at the end.
    ''' </summary>
    Private Sub SpdInput_On_HinCd_Clear(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True, Optional ByVal PI_RefreshGenZaiko As Boolean = True)
        ' Stays empty unless an exception is caught; the Finally block treats a non-empty value as
        ' the signal to show a message.
        Dim W_ERR_MSG As String = ""

        Try

            With Me.m_SpdInfo
                SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu, "")
                SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(fldId.KIKAKU).Dan, .Fld(fldId.KIKAKU).Retu, "")
                ' The warehouse code and name cells are touched only when warehouse use is set to
                ' Ari; otherwise they keep their current contents.
                If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                    SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_CD).Dan, .Fld(fldId.SOUKO_CD).Retu, "")
                    SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu, "")
                End If


                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu, 0)
                SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(fldId.TANI_NM).Dan, .Fld(fldId.TANI_NM).Retu, "")
                SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_CD).Dan, .Fld(fldId.HIN_SYU_CD).Retu, "")
                SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_RM).Dan, .Fld(fldId.HIN_SYU_RM).Retu, "")
                SpdComm.SetCellValue_Integer(Me.spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu, 0)
                ' The change date is cleared by passing an empty string through the date setter.
                SpdComm.SetCellValue_Date(Me.spd1_Main, PI_FirstRow + .Fld(fldId.HENK_YMD).Dan, .Fld(fldId.HENK_YMD).Retu, "")
                SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_CD).Dan, .Fld(fldId.HAIT_KBN_CD).Retu, "")
                SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_NM).Dan, .Fld(fldId.HAIT_KBN_NM).Retu, "")
                ' IDLE_VALID_FL is the one flag reset to 1 rather than 0, while its name cell is
                ' still blanked.
                SpdComm.SetCellValue_Integer(Me.spd1_Main, PI_FirstRow + .Fld(fldId.IDLE_VALID_FL).Dan, .Fld(fldId.IDLE_VALID_FL).Retu, 1)
                SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(fldId.IDLE_VALID_FL_NM).Dan, .Fld(fldId.IDLE_VALID_FL_NM).Retu, "")
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.HOSYO_NISSU).Dan, .Fld(fldId.HOSYO_NISSU).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENTANKA).Dan, .Fld(fldId.KIHON_GENTANKA).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENKA).Dan, .Fld(fldId.KIHON_GENKA).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_TANKA).Dan, .Fld(fldId.KIHON_TANKA).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_KIN).Dan, .Fld(fldId.KIHON_KIN).Retu, 0)
                SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(fldId.SIRSK_CD).Dan, .Fld(fldId.SIRSK_CD).Retu, "")
                SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(fldId.SIRSK_RM).Dan, .Fld(fldId.SIRSK_RM).Retu, "")
                SpdComm.SetCellValue_Integer(Me.spd1_Main, PI_FirstRow + .Fld(fldId.SET_OYAKO_FL).Dan, .Fld(fldId.SET_OYAKO_FL).Retu, 0)
                SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(fldId.KAZEI_CD).Dan, .Fld(fldId.KAZEI_CD).Retu, "")



                SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(fldId.KAZEI_RM).Dan, .Fld(fldId.KAZEI_RM).Retu, "")
                SpdComm.SetCellValue_Integer(Me.spd1_Main, PI_FirstRow + .Fld(fldId.ZEIRIT).Dan, .Fld(fldId.ZEIRIT).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.ZEIOFF).Dan, .Fld(fldId.ZEIOFF).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.ZEI).Dan, .Fld(fldId.ZEI).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_ZEIOFF).Dan, .Fld(fldId.KIHON_ZEIOFF).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_ZEI).Dan, .Fld(fldId.KIHON_ZEI).Retu, 0)
                SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(fldId.Hin_HIN_NM).Dan, .Fld(fldId.Hin_HIN_NM).Retu, "")
                SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(fldId.Hin_JIGYOU_CD).Dan, .Fld(fldId.Hin_JIGYOU_CD).Retu, "")
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.Hin_TANI_JUR).Dan, .Fld(fldId.Hin_TANI_JUR).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.Hin_HGEN_TNK_NUKI_RENT).Dan, .Fld(fldId.Hin_HGEN_TNK_NUKI_RENT).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.Hin_HGEN_TNK_NUKI_HI).Dan, .Fld(fldId.Hin_HGEN_TNK_NUKI_HI).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.Hin_HGEN_TNK_NUKI_TUKI).Dan, .Fld(fldId.Hin_HGEN_TNK_NUKI_TUKI).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.Hin_HURI_TNK_NUKI_KIHON).Dan, .Fld(fldId.Hin_HURI_TNK_NUKI_KIHON).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.Hin_HGEN_TNK_NUKI_KIHON).Dan, .Fld(fldId.Hin_HGEN_TNK_NUKI_KIHON).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.Hin_MESSON_TNK_NUKI).Dan, .Fld(fldId.Hin_MESSON_TNK_NUKI).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.Hin_MESSON_GEN_TNK_NUKI).Dan, .Fld(fldId.Hin_MESSON_GEN_TNK_NUKI).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.Hin_HOSYO_NISSU).Dan, .Fld(fldId.Hin_HOSYO_NISSU).Retu, 0)
                SpdComm.SetCellValue_Integer(Me.spd1_Main, PI_FirstRow + .Fld(fldId.Hin_ZAIKO_YOUHI).Dan, .Fld(fldId.Hin_ZAIKO_YOUHI).Retu, 0)
                SpdComm.SetCellValue_Boolean(Me.spd1_Main, PI_FirstRow + .Fld(fldId.Hin_TANPIN_FL).Dan, .Fld(fldId.Hin_TANPIN_FL).Retu, False)
                ' Zeroing Hin_GENKA_HOU means SpdInput_On_Souko skips this row until the cell
                ' holds 12 again.
                SpdComm.SetCellValue_Integer(Me.spd1_Main, PI_FirstRow + .Fld(fldId.Hin_GENKA_HOU).Dan, .Fld(fldId.Hin_GENKA_HOU).Retu, 0)
                ' The three candidate cost unit prices are zeroed as well; SpdInput_On_Souko later
                ' reads GenTnk_Standard as its fallback and writes GenTnk_SoukoAvg.
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.GenTnk_Standard).Dan, .Fld(fldId.GenTnk_Standard).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.GenTnk_LastSir).Dan, .Fld(fldId.GenTnk_LastSir).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.GenTnk_SoukoAvg).Dan, .Fld(fldId.GenTnk_SoukoAvg).Retu, 0)
                ' Cell state is applied only after every value is written, so anything it reads
                ' from the row sees the cleared values; totals come last so they pick up the
                ' zeroed amounts.
                SpdSetCellState_OneLine(PI_FirstRow)
                If PI_RefreshTotal Then
                    RefreshTotal(PI_FirstRow)
                End If
            End With
        Catch ex As Exception
            ' Frame 0 of a trace taken here is this method itself, so the message ends with this
            ' class and method name.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            W_ERR_MSG = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                & sf.GetMethod().Name

        Finally
            ' Runs on both normal and failed exit, but only a caught exception leaves a message to
            ' show.
            If W_ERR_MSG <> "" Then
                MessageBox.Show(W_ERR_MSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Recomputes an entry's warehouse-average cost unit price after its warehouse changes. Only
    ''' rows whose Hin_GENKA_HOU cell holds 12 are processed; all other rows are left unchanged.
    ''' </summary>
    Private Sub SpdInput_On_Souko(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True, Optional ByVal PI_RefreshGenZaiko As Boolean = True)
        Dim W_ERR_MSG As String = ""
        Dim W_Ret As Boolean

        Try

            With Me.m_SpdInfo
                ' The DENKU_CD code selects the m_DenkuJyuAll entry whose TANKA_FUGO later sets
                ' the sign of the cost unit price.
                Dim D_PreK_Str As String = SpdComm.GetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)        '電区ｺｰﾄﾞ
                Dim W_DenkuIdx As Integer = FK07.FK07_GetDenkuIdx(Me.m_DenkuJyuAll, D_PreK_Str)

                ' W_SIRE_CD holds the SOUKO_CD cell and W_SOUKO_CD holds the HIN_CD cell; they are
                ' passed to FK11_CalcSoukoAvgTnk in that order.
                Dim W_SIRE_CD As String = SpdComm.GetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_CD).Dan, .Fld(fldId.SOUKO_CD).Retu)
                Dim W_SOUKO_CD As String = SpdComm.GetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu)

                Dim W_HIN_SYU_BNR As FKDef.genmHinSyuBnr = SpdComm.GetCellValue_Integer(Me.spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu)
                Dim W_NOHIN_KJN_DT As Integer = SpdComm.GetCellValue_Integer(Me.spd1_Main, PI_FirstRow + .Fld(fldId.ZEIRIT).Dan, .Fld(fldId.ZEIRIT).Retu)
                Dim W_KEYIN_KBN As Integer = SpdComm.GetCellValue_Integer(Me.spd1_Main, PI_FirstRow + .Fld(fldId.Hin_GENKA_HOU).Dan, .Fld(fldId.Hin_GENKA_HOU).Retu)
                ' The standard cost unit price serves as the fallback when the warehouse average
                ' comes back as zero.
                Dim W_SUURYO_GEN As Decimal = SpdComm.GetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.GenTnk_Standard).Dan, .Fld(fldId.GenTnk_Standard).Retu)

                If W_KEYIN_KBN = 12 Then
                    Dim W_Tnk As Decimal = 0

                    ' A result of -255 ends the routine before any cell is written. Exit Sub
                    ' inside Try still runs Finally, so any message left in W_ERR_MSG is shown.
                    If FK11.FK11_CalcSoukoAvgTnk(0, W_SIRE_CD, W_SOUKO_CD, Me.m_KjnDate.GenkaKjnYmd, W_Tnk, W_ERR_MSG) = -255 Then Exit Sub

                    ' W_Ret reports whether the write succeeded, and each later step runs only
                    ' after a successful write.
                    SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.GenTnk_SoukoAvg).Dan, .Fld(fldId.GenTnk_SoukoAvg).Retu, W_Tnk, W_Ret)
                    If W_Ret Then
                        ' Only slip codes 410 and 420 go on to derive GENTANKA from the average;
                        ' for every other code only GenTnk_SoukoAvg is updated.
                        If D_PreK_Str = "410" OrElse D_PreK_Str = "420" Then
                            ' Cases are tested in order and the first match wins, so a Messon row
                            ' takes the empty branch whatever its number. Other kinds numbered 101
                            ' or more also change nothing.
                            Select Case W_HIN_SYU_BNR
                                Case FKDef.genmHinSyuBnr.Messon
                                Case Is < 101
                                    Dim W_K001_V1010 As Decimal
                                    ' A zero average falls back to the standard price read from
                                    ' GenTnk_Standard.
                                    If W_Tnk <> 0 Then
                                        W_K001_V1010 = W_Tnk
                                    Else
                                        W_K001_V1010 = W_SUURYO_GEN
                                    End If
                                    ' Only the magnitude is kept, and the sign comes from the slip
                                    ' entry. For example, an average of 0, a standard of -250 and
                                    ' a TANKA_FUGO of -1 give 250 × -1 = -250. An average of 120
                                    ' with a TANKA_FUGO of 1 gives 120.
                                    W_K001_V1010 = Math.Abs(W_K001_V1010) * Me.m_DenkuJyuAll(W_DenkuIdx).TANKA_FUGO
                                    SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu, W_K001_V1010, W_Ret)
                                    If W_Ret Then
                                        ' Passes PI_RefreshTotal on, so the caller's choice about
                                        ' totals also reaches the cost-unit-price routine.
                                        SpdInput_On_GenTanka(PI_FirstRow, PI_RefreshTotal)
                                    End If
                            End Select
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            ' Builds the same message as the item-clear routine: the error text, then this class
            ' and method name.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            W_ERR_MSG = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                & sf.GetMethod().Name

        Finally
            If W_ERR_MSG <> "" Then
                MessageBox.Show(W_ERR_MSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
End Class
