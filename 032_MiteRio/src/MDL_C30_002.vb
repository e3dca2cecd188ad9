''' <summary>
''' Rebuilds the current company's opening stock balances up to the cutoff date held in
''' m_DelSetlYmd. SetZaikoZan clears the WC30_ZAIKO work table and fills it with totals per
''' warehouse, item and KANRI_NO from R31_SOUKO_HIN. It then runs a fixed chain of SQL updates that
''' pick each item's last qualifying purchase, derive a unit price and recompute the amount. The
''' results are read into the module-level DataSet m_dsZaiko and the warehouse list m_LstSouko, the
''' stored start dates are moved to the cutoff, and the Touroku rows in R31_SOUKO_HIN up to the
''' cutoff are replaced by one row per balance. For serial-managed stock it also builds adjustment
''' slips in m_lstNskNew, which SetZaikoZan hands back; every step returns FKDef.APL_OK or
''' FKDef.APL_ERR with a message in PO_ErrMsg, and the chain stops at the first error.
''' </summary>
Module MDL_C30_002
    ''' <summary>
    ''' Adjustment slip headers built by ReCreateZaikoZan_Tanpin, one per warehouse that yields at
    ''' least one line. A new list is created on each run, and SetZaikoZan passes it out only on
    ''' success.
    ''' </summary>
    Private m_lstNskNew As List(Of CLS_D41_Nsk.gtypNskHd)
    Private MonthlyAvgYM As String
    ''' <summary>
    ''' Holds the query results shared between steps: table Normal, table Souko, and one
    ''' Tanpin_&lt;warehouse&gt; table per warehouse with serial rows. SetZaikoZan recreates it on
    ''' each run, so table names from an earlier run cannot collide.
    ''' </summary>
    Private m_dsZaiko As DataSet
    ''' <summary>
    ''' Trimmed warehouse codes that have serial-numbered rows in the work table, in SOUKO_CD order.
    ''' GetZaikoTanpin fills it and ReCreateZaikoZan_Tanpin iterates it to find the Tanpin_ tables;
    ''' it is empty when there are no such rows.
    ''' </summary>
    Private m_LstSouko As List(Of String)

    Public Function SetZaikoZan(ByRef PO_lstNsk As List(Of CLS_D41_Nsk.gtypNskHd), ByRef PO_ErrMsg As String) As Integer
        ' Starts as the error code, so any Exit Function or caught exception returns failure; only
        ' the end of the chain sets APL_OK.
        SetZaikoZan = FKDef.APL_ERR
        Dim sb As New System.Text.StringBuilder
        Try
            m_dsZaiko = New DataSet
            sb.Length = 0
            ' Clears this company's work rows so the INSERT in MakeWK_All starts from an empty
            ' table; otherwise rows from an earlier run would remain and be read again by
            ' GetZaikoNormal and GetZaikoTanpin.
            sb.AppendLine("DELETE FROM WC30_ZAIKO WHERE KAISYA_CD ='" & gstrKaiCd & "' ")

            ' Any result other than Ok stops the run before the work table is rebuilt.
            If gcnnMain.RunSql(sb.ToString) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "在庫ワークの削除に失敗しました"
                Exit Function
            End If

            '処理年月の倉庫別の手持在庫を作成
            If MakeWK_All(PO_ErrMsg) <> FKDef.APL_OK Then Exit Function
            ' Order matters here: MakeWK_LsrDataNo reads LSR_SIR_YMD, MakeWK_LsrLineNo reads
            ' LSR_DATA_NO, MakeWK_LsrTanka joins on both LSR_DATA_NO and LSR_LINE_NO,
            ' MakeWK_ZaikoTanka reads LSR_TANKA, and MakeWK_ZanKin reads TANKA.
            If MakeWK_LsrSirYmd(PO_ErrMsg) <> FKDef.APL_OK Then Exit Function
            If MakeWK_LsrDataNo(PO_ErrMsg) <> FKDef.APL_OK Then Exit Function
            If MakeWK_LsrLineNo(PO_ErrMsg) <> FKDef.APL_OK Then Exit Function
            If MakeWK_LsrTanka(PO_ErrMsg) <> FKDef.APL_OK Then Exit Function
            If MakeWK_ZaikoTanka(PO_ErrMsg) <> FKDef.APL_OK Then Exit Function
            If MakeWK_ZanKin(PO_ErrMsg) <> FKDef.APL_OK Then Exit Function
            ' The two reads take their snapshot from the finished work table, and GetZaikoTanpin
            ' also fills m_LstSouko, which ReCreateZaikoZan_Tanpin iterates.
            If GetZaikoNormal(PO_ErrMsg) <> FKDef.APL_OK Then Exit Function
            If GetZaikoTanpin(PO_ErrMsg) <> FKDef.APL_OK Then Exit Function
            ' Moves the ZAIKO_KAISI_YMD setting in C15_UNYO and the M57_TANPIN start dates to the
            ' cutoff before the balance rows are rewritten.
            If SetZaikoKaisiYmd(PO_ErrMsg) <> FKDef.APL_OK Then Exit Function
            If SetTanpinZaikoKaisiYmd(PO_ErrMsg) <> FKDef.APL_OK Then Exit Function
            If ReCreateZaikoZan_Normal(PO_ErrMsg) <> FKDef.APL_OK Then Exit Function
            If ReCreateZaikoZan_Tanpin(PO_ErrMsg) <> FKDef.APL_OK Then Exit Function

            ' PO_lstNsk is only replaced after every step succeeds; on failure the caller's list
            ' is left as it was passed in.
            PO_lstNsk = m_lstNskNew
            SetZaikoZan = FKDef.APL_OK
        Catch ex As Exception
            ' GetFrame(0) of a fresh StackTrace is the method running this handler, so the message
            ' adds this method's declaring type and name after the exception text. Each step below
            ' reports errors the same way.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Fills WC30_ZAIKO with one row per warehouse, item and KANRI_NO. It sums R31_SOUKO_HIN
    ''' movements dated from gunyZAIKO_KAISI_YMD through m_DelSetlYmd, both inclusive, and copies
    ''' the item master's price-method and unit-price columns beside each total.
    ''' </summary>
    Private Function MakeWK_All(ByRef PO_ErrMsg As String) As Integer
        Dim sb As New System.Text.StringBuilder

        MakeWK_All = FKDef.APL_ERR
        Try
            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("INSERT WC30_ZAIKO ")
            sb.AppendLine("( ")
            sb.AppendLine("KAISYA_CD, ")
            sb.AppendLine("SOUKO_CD, ")
            sb.AppendLine("HIN_CD, ")
            sb.AppendLine("ZAN_SUR, ")
            sb.AppendLine("ZAN_KIN, ")
            sb.AppendLine("KANRI_NO, ")
            sb.AppendLine("TANA_HOU, ")
            sb.AppendLine("KNG_HSU_FL, ")
            sb.AppendLine("ZAIKO_TNK_NUKI, ")
            sb.AppendLine("HGEN_TNK_NUKI, ")
            sb.AppendLine("HSIR_TNK_NUKI, ")
            sb.AppendLine("TRK_YMD, ")
            sb.AppendLine("MNT_YMD, ")
            sb.AppendLine("INPMAN, ")
            sb.AppendLine("CNTER ")
            sb.AppendLine(") ")
            sb.AppendLine("SELECT  ")
            sb.AppendLine("'" & gstrKaiCd & "' AS KAISYA_CD, ")
            sb.AppendLine("R31.SOUKO_CD, ")
            sb.AppendLine("R31.HIN_CD, ")
            ' Each movement's quantity is rounded to gKetaSUR_SYOSU_CALC decimals before summing.
            ' With 2 places, 0.333 and 0.333 give 0.33 + 0.33 = 0.66, not the 0.67 that rounding
            ' the sum 0.666 would give.
            sb.AppendLine("SUM(ROUND(R31.SUR," & gKetaSUR_SYOSU_CALC & ")) AS ZAN_SUR, ")
            ' This sum is provisional; MakeWK_ZanKin overwrites ZAN_KIN with quantity × TANKA
            ' wherever TANKA is known.
            sb.AppendLine("SUM(R31.ZEIOFF) AS ZAN_KIN, ")
            sb.AppendLine("R31.KANRI_NO, ")
            sb.AppendLine("M52.TANA_HOU, ")
            sb.AppendLine("M52.KNG_HSU_FL, ")
            sb.AppendLine("M52.ZAIKO_TNK_NUKI, ")
            sb.AppendLine("M52.HGEN_TNK_NUKI, ")
            sb.AppendLine("M52.HSIR_TNK_NUKI, ")
            sb.AppendLine("GETDATE(), ")
            sb.AppendLine("GETDATE(), ")
            sb.AppendLine("'" & gstrInpMan & "', ")
            sb.AppendLine("1 ")
            sb.AppendLine("FROM R31_SOUKO_HIN AS R31 ")
            ' The LEFT JOIN keeps movements for items missing from M52_HIN. Their TANA_HOU and
            ' price columns are NULL, which puts them outside both branches in MakeWK_ZaikoTanka.
            sb.AppendLine("LEFT JOIN M52_HIN AS M52 ON ")
            sb.AppendLine("M52.HIN_CD = R31.HIN_CD AND  ")
            sb.AppendLine("M52.KAISYA_CD = R31.KAISYA_CD ")
            sb.AppendLine("WHERE  ")
            ' The date column follows the stock-basis setting: INOUT_YMD when gunyZAIKO_KJN is
            ' HaitYmd, DEN_YMD otherwise. Both bounds are inclusive comparisons on the stored
            ' strings.
            If gunyZAIKO_KJN = FKDef.genmZaikoKjn.HaitYmd Then
                sb.AppendLine("R31.INOUT_YMD >= '" & gunyZAIKO_KAISI_YMD & "' AND ")
                sb.AppendLine("R31.INOUT_YMD <= '" & m_DelSetlYmd & "' AND ")
            Else
                sb.AppendLine("R31.DEN_YMD >= '" & gunyZAIKO_KAISI_YMD & "' AND ")
                sb.AppendLine("R31.DEN_YMD <= '" & m_DelSetlYmd & "' AND ")
            End If
            ' Only rows whose HIN_SYU_BNR is below the numeric value of Tourokuzumi are summed.
            sb.AppendLine(" R31.HIN_SYU_BNR < " & FKDef.genmHINSYU.Tourokuzumi & " AND ")
            sb.AppendLine("R31.KAISYA_CD ='" & gstrKaiCd & "' ")
            ' The M52 columns appear in GROUP BY so they can be selected beside the sums.
            sb.AppendLine("GROUP BY  ")
            sb.AppendLine("R31.SOUKO_CD, ")
            sb.AppendLine("R31.HIN_CD, ")
            sb.AppendLine("R31.KANRI_NO, ")
            sb.AppendLine("M52.TANA_HOU, ")
            sb.AppendLine("M52.KNG_HSU_FL, ")
            sb.AppendLine("M52.ZAIKO_TNK_NUKI, ")
            sb.AppendLine("M52.HGEN_TNK_NUKI, ")
            sb.AppendLine("M52.HSIR_TNK_NUKI ")

            If gcnnMain.RunSql(sb.ToString) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "在庫ワークの作成に失敗しました"
                Exit Function
            End If

            MakeWK_All = FKDef.APL_OK
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' For items priced by the Kousin method, sets LSR_SIR_YMD to the latest purchase slip date on
    ''' or before the cutoff. Only purchase lines whose slip type in C06_DENKU has TANKA_UPD_FL
    ''' equal to Fuyou are counted.
    ''' </summary>
    Private Function MakeWK_LsrSirYmd(ByRef PO_ErrMsg As String) As Integer
        Dim sb As New System.Text.StringBuilder

        MakeWK_LsrSirYmd = FKDef.APL_ERR
        Try
            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("UPDATE WC30_ZAIKO SET")
            sb.AppendLine(" LSR_SIR_YMD = S1.MAX_SIR_YMD ")
            sb.AppendLine("FROM")
            sb.AppendLine(" WC30_ZAIKO AS WK ")
            sb.AppendLine(" INNER JOIN (")
            sb.AppendLine("SELECT")
            sb.AppendLine(" WK.HIN_CD,")
            sb.AppendLine(" MAX(SH.DEN_YMD) AS MAX_SIR_YMD ")
            sb.AppendLine("FROM")
            sb.AppendLine(" D31_SIR_HD AS SH ")
            sb.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
            sb.AppendLine(" SH.DATA_NO = SB.DATA_NO AND SH.KAISYA_CD = SB.KAISYA_CD ")
            sb.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
            sb.AppendLine(" DN.TANKA_UPD_FL = " & genmTankaKbn.Fuyou & " AND")
            sb.AppendLine(" DN.DENKU_CD = SB.DENKU_CD AND DN.KAISYA_CD = SB.KAISYA_CD ")
            ' Joining the work table limits the purchases to Kousin items. One item can match
            ' several work rows (per warehouse or KANRI_NO), which duplicates purchase rows but
            ' does not change MAX.
            sb.AppendLine(" INNER JOIN WC30_ZAIKO AS WK ON ")
            sb.AppendLine(" WK.TANA_HOU = " & FKDef.genmTanaHou.Kousin & " AND")
            sb.AppendLine(" WK.HIN_CD = SB.HIN_CD AND WK.KAISYA_CD = SB.KAISYA_CD ")
            sb.AppendLine("WHERE")
            sb.AppendLine(" SH.DEN_YMD <= '" & m_DelSetlYmd & "' AND")
            sb.AppendLine(" SH.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' Grouping is by item only, so every warehouse and serial row of the same item gets
            ' the same date. Work rows with no qualifying purchase fail the INNER JOIN and keep
            ' their existing value.
            sb.AppendLine("GROUP BY WK.HIN_CD ")
            sb.AppendLine("  ) AS S1 ON ")
            sb.AppendLine(" S1.HIN_CD = WK.HIN_CD ")
            sb.AppendLine("WHERE ")
            sb.AppendLine("WK.KAISYA_CD = '" & gstrKaiCd & "' ")

            If gcnnMain.RunSql(sb.ToString) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "在庫ワークの最終仕入日の更新に失敗しました。"
                Exit Function
            End If

            MakeWK_LsrSirYmd = FKDef.APL_OK
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Picks one purchase slip number per Kousin item on its LSR_SIR_YMD. Inner query S2 finds the
    ''' latest header CHG_YMD among qualifying purchases dated that day; outer query S1 takes the
    ''' largest DATA_NO among the item's purchase lines whose header has that CHG_YMD.
    ''' </summary>
    Private Function MakeWK_LsrDataNo(ByRef PO_ErrMsg As String) As Integer
        Dim sb As New System.Text.StringBuilder

        MakeWK_LsrDataNo = FKDef.APL_ERR
        Try
            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("UPDATE WC30_ZAIKO SET")
            sb.AppendLine(" LSR_DATA_NO = S1.MAX_DATA_NO ")
            sb.AppendLine("FROM")
            sb.AppendLine(" WC30_ZAIKO AS WK ")
            sb.AppendLine(" INNER JOIN (")
            sb.AppendLine("SELECT")
            sb.AppendLine(" S2.HIN_CD,")
            sb.AppendLine(" MAX(SH.DATA_NO) AS MAX_DATA_NO ")
            sb.AppendLine("FROM")
            sb.AppendLine(" D31_SIR_HD AS SH ")
            sb.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
            sb.AppendLine(" SH.DATA_NO = SB.DATA_NO AND SH.KAISYA_CD = SB.KAISYA_CD ")

            ' Tie-break example: two qualifying slips on the last purchase day, DATA_NO 100 with
            ' the earlier CHG_YMD and DATA_NO 90 with the later one. S2 yields the later CHG_YMD,
            ' so S1 yields 90, the later-changed slip, not the higher number.
            sb.AppendLine(" INNER JOIN (")
            sb.AppendLine("SELECT")
            sb.AppendLine(" WK.HIN_CD,")
            sb.AppendLine(" MAX(SH.CHG_YMD) AS MAX_CHG_YMD ")
            sb.AppendLine("FROM")
            sb.AppendLine(" D31_SIR_HD AS SH ")
            sb.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
            sb.AppendLine(" SH.DATA_NO = SB.DATA_NO AND SH.KAISYA_CD = SB.KAISYA_CD ")
            sb.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
            sb.AppendLine(" DN.TANKA_UPD_FL = " & genmTankaKbn.Fuyou & " AND")
            sb.AppendLine(" DN.DENKU_CD = SB.DENKU_CD AND DN.KAISYA_CD = SB.KAISYA_CD ")
            sb.AppendLine(" INNER JOIN WC30_ZAIKO AS WK ON ")
            sb.AppendLine(" WK.TANA_HOU = " & FKDef.genmTanaHou.Kousin & " AND")
            ' Work rows with a blank LSR_SIR_YMD are skipped, so items for which the previous step
            ' found no purchase get no slip number here.
            sb.AppendLine(" RTRIM(WK.LSR_SIR_YMD) <> '' AND")
            sb.AppendLine(" WK.HIN_CD = SB.HIN_CD AND WK.KAISYA_CD = SB.KAISYA_CD ")
            sb.AppendLine("WHERE")
            sb.AppendLine(" SH.DEN_YMD = WK.LSR_SIR_YMD AND ")
            sb.AppendLine(" SH.KAISYA_CD = SB.KAISYA_CD ")
            sb.AppendLine("  ")
            sb.AppendLine("GROUP BY WK.HIN_CD ")
            sb.AppendLine("  ) AS S2 ON ")
            ' The outer level matches on item and CHG_YMD only; the date and slip-type conditions
            ' are applied inside S2.
            sb.AppendLine(" S2.HIN_CD = SB.HIN_CD AND ")
            sb.AppendLine(" S2.MAX_CHG_YMD = SH.CHG_YMD ")

            sb.AppendLine("WHERE ")
            sb.AppendLine(" SH.KAISYA_CD = '" & gstrKaiCd & "' ")
            sb.AppendLine("GROUP BY S2.HIN_CD ")
            sb.AppendLine("  ) AS S1 ON ")
            sb.AppendLine(" S1.HIN_CD = WK.HIN_CD ")
            sb.AppendLine("WHERE ")
            sb.AppendLine("WK.KAISYA_CD = '" & gstrKaiCd & "' ")

            If gcnnMain.RunSql(sb.ToString) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "在庫ワークの最大仕入Noの更新に失敗しました。"
                Exit Function
            End If

            MakeWK_LsrDataNo = FKDef.APL_OK
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Sets LSR_LINE_NO to the highest line number of the item on slip LSR_DATA_NO among lines with
    ''' a Fuyou slip type. An item entered on several lines of that slip therefore resolves to its
    ''' last line.
    ''' </summary>
    Private Function MakeWK_LsrLineNo(ByRef PO_ErrMsg As String) As Integer
        Dim sb As New System.Text.StringBuilder

        MakeWK_LsrLineNo = FKDef.APL_ERR
        Try
            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("UPDATE WC30_ZAIKO SET")
            sb.AppendLine(" LSR_LINE_NO = S1.MAX_LINE_NO ")
            sb.AppendLine("FROM")
            sb.AppendLine(" WC30_ZAIKO AS WK ")
            sb.AppendLine(" INNER JOIN (")
            sb.AppendLine("SELECT")
            sb.AppendLine(" WK.HIN_CD,")
            sb.AppendLine(" MAX(SB.LINE_NO) AS MAX_LINE_NO ")
            sb.AppendLine("FROM")
            sb.AppendLine(" D31_SIR_HD AS SH ")
            sb.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
            sb.AppendLine(" SH.DATA_NO = SB.DATA_NO AND SH.KAISYA_CD = SB.KAISYA_CD ")

            sb.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
            sb.AppendLine(" DN.TANKA_UPD_FL = " & genmTankaKbn.Fuyou & " AND")

            sb.AppendLine(" DN.DENKU_CD = SB.DENKU_CD AND DN.KAISYA_CD = SB.KAISYA_CD ")
            sb.AppendLine(" INNER JOIN WC30_ZAIKO AS WK ON ")
            sb.AppendLine(" WK.TANA_HOU = " & FKDef.genmTanaHou.Kousin & " AND")
            ' Rows whose slip number is 0 are skipped, leaving items with no chosen slip without a
            ' line number.
            sb.AppendLine(" RTRIM(WK.LSR_DATA_NO) <> 0 AND")
            sb.AppendLine(" WK.LSR_DATA_NO = SB.DATA_NO AND")
            sb.AppendLine(" WK.HIN_CD = SB.HIN_CD AND WK.KAISYA_CD = SB.KAISYA_CD ")
            sb.AppendLine("WHERE")
            sb.AppendLine(" SH.KAISYA_CD = SB.KAISYA_CD ")
            ' Grouping is by item only, so all work rows of one item receive the same line number.
            sb.AppendLine("GROUP BY WK.HIN_CD ")
            sb.AppendLine("  ) AS S1 ON ")
            sb.AppendLine(" S1.HIN_CD = WK.HIN_CD ")
            sb.AppendLine("WHERE ")
            sb.AppendLine("WK.KAISYA_CD = '" & gstrKaiCd & "' ")

            If gcnnMain.RunSql(sb.ToString) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "在庫ワークの最大仕入行Noの更新に失敗しました。"
                Exit Function
            End If

            MakeWK_LsrLineNo = FKDef.APL_OK
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Copies the unit price of the chosen purchase line into LSR_TANKA for Kousin rows. The join
    ''' needs both LSR_DATA_NO and LSR_LINE_NO from the earlier steps; rows without a match keep
    ''' their previous value.
    ''' </summary>
    Private Function MakeWK_LsrTanka(ByRef PO_ErrMsg As String) As Integer
        Dim sb As New System.Text.StringBuilder

        MakeWK_LsrTanka = FKDef.APL_ERR
        Try
            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("UPDATE WC30_ZAIKO SET")
            sb.AppendLine(" LSR_TANKA = ")
            ' When the slip header's TAX_PROC_FL is KomiTanka the line's TANKA_ZEIOFF is used; any
            ' other setting takes TANKA.
            sb.AppendLine(" CASE SH.TAX_PROC_FL  ")
            sb.AppendLine(" WHEN " & FKDef.genmTaxProc.KomiTanka & " THEN  ")
            sb.AppendLine(" SB.TANKA_ZEIOFF  ")
            sb.AppendLine(" ELSE ")
            sb.AppendLine(" SB.TANKA  ")
            sb.AppendLine(" END ")
            sb.AppendLine("FROM")
            sb.AppendLine(" WC30_ZAIKO AS WK ")
            sb.AppendLine("  INNER JOIN D32_SIR_BD AS SB ON ")
            sb.AppendLine(" SB.LINE_NO = WK.LSR_LINE_NO AND ")
            sb.AppendLine(" SB.DATA_NO = WK.LSR_DATA_NO AND ")
            sb.AppendLine(" SB.KAISYA_CD = WK.KAISYA_CD ")
            sb.AppendLine("  INNER JOIN D31_SIR_HD AS SH ON ")
            sb.AppendLine("  SH.DATA_NO = SB.DATA_NO AND ")
            sb.AppendLine("  SH.KAISYA_CD = SB.KAISYA_CD ")
            sb.AppendLine("WHERE")
            sb.AppendLine(" WK.TANA_HOU = " & FKDef.genmTanaHou.Kousin & " AND")
            sb.AppendLine(" WK.KAISYA_CD = '" & gstrKaiCd & "' ")

            If gcnnMain.RunSql(sb.ToString) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "在庫ワークの最終仕入単価の更新に失敗しました。"
                Exit Function
            End If

            MakeWK_LsrTanka = FKDef.APL_OK
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Derives TANKA from the price method. Tuujou rows take ZAIKO_TNK_NUKI from the master. Kousin
    ''' rows take LSR_TANKA, or HSIR_TNK_NUKI when LSR_TANKA is 0.
    ''' </summary>
    Private Function MakeWK_ZaikoTanka(ByRef PO_ErrMsg As String) As Integer
        Dim sb As New System.Text.StringBuilder

        MakeWK_ZaikoTanka = FKDef.APL_ERR
        Try
            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("UPDATE WC30_ZAIKO SET TANKA = ")
            ' Any other TANA_HOU, including NULL for items missing in M52_HIN, matches no branch
            ' and sets TANKA to NULL. A NULL LSR_TANKA does not match WHEN 0 and also yields NULL.
            ' Example: a Kousin row with LSR_TANKA 0 and HSIR_TNK_NUKI 150 gets 150.
            sb.AppendLine("	CASE TANA_HOU ")
            sb.AppendLine("	WHEN " & FKDef.genmTanaHou.Tuujou & "  THEN ZAIKO_TNK_NUKI ")
            sb.AppendLine("	WHEN " & FKDef.genmTanaHou.Kousin & "  THEN CASE LSR_TANKA WHEN 0 THEN HSIR_TNK_NUKI ELSE LSR_TANKA END ")
            sb.AppendLine("	END ")
            sb.AppendLine("WHERE ")
            sb.AppendLine("KAISYA_CD = '" & gstrKaiCd & "' ")

            If gcnnMain.RunSql(sb.ToString) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "在庫ワークの単価の更新に失敗しました。"
                Exit Function
            End If

            MakeWK_ZaikoTanka = FKDef.APL_OK
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Revalues each work row as quantity times TANKA, rounded to whole units. Example: ZAN_SUR 3
    ''' and TANKA 1234.5 give 3703.5, stored as 3704.
    ''' </summary>
    Private Function MakeWK_ZanKin(ByRef PO_ErrMsg As String) As Integer
        Dim sb As New System.Text.StringBuilder

        MakeWK_ZanKin = FKDef.APL_ERR
        Try
            PO_ErrMsg = ""

            sb.Length = 0
            sb.Length = 0
            sb.AppendLine("UPDATE WC30_ZAIKO SET")
            ' When TANKA is NULL the product is NULL, and ISNULL keeps the amount summed in
            ' MakeWK_All.
            sb.AppendLine(" ZAN_KIN  =　ISNULL(ROUND(ZAN_SUR * TANKA,0), ZAN_KIN) ")
            sb.AppendLine("WHERE")
            sb.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "'")

            If gcnnMain.RunSql(sb.ToString) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "在庫ワークの残高金額の更新に失敗しました。"
                Exit Function
            End If

            MakeWK_ZanKin = FKDef.APL_OK
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Loads non-serial balances (blank KANRI_NO) from the work table into m_dsZaiko table Normal
    ''' for ReCreateZaikoZan_Normal.
    ''' </summary>
    Private Function GetZaikoNormal(ByRef PO_ErrMsg As String) As Integer
        GetZaikoNormal = FKDef.APL_ERR
        Dim sb As New System.Text.StringBuilder
        Try
            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("SELECT  ")
            sb.AppendLine("SOUKO_CD, ")
            sb.AppendLine("HIN_CD, ")
            sb.AppendLine("ZAN_SUR, ")
            sb.AppendLine("ZAN_KIN ")
            sb.AppendLine("FROM WC30_ZAIKO ")
            sb.AppendLine("WHERE  ")
            ' A row is dropped only when both quantity and amount are 0. A row with ZAN_SUR 0
            ' keeps a nonzero amount only when its TANKA was NULL, because MakeWK_ZanKin otherwise
            ' sets the amount to 0. Such rows are carried forward.
            sb.AppendLine("NOT (ZAN_SUR=0 AND ZAN_KIN=0) AND ")
            sb.AppendLine("KANRI_NO = '' AND ")
            sb.AppendLine("KAISYA_CD = '" & gstrKaiCd & "' ")

            ' Only a negative adapter result counts as failure here.
            If gcnnMain.ExecuteAdapter(sb.ToString, m_dsZaiko, "Normal") < 0 Then
                PO_ErrMsg = "在庫集計に失敗しました（通常商品）"
                Exit Function
            End If

            Return FKDef.APL_OK
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Collects the warehouses holding serial-numbered rows into m_LstSouko. It then loads each
    ''' warehouse's serial rows, with item master details, into a table of its own named
    ''' Tanpin_&lt;code&gt;.
    ''' </summary>
    Private Function GetZaikoTanpin(ByRef PO_ErrMsg As String) As Integer
        GetZaikoTanpin = FKDef.APL_ERR
        Dim intResult As Com01Def.Com01Err
        Dim sb As New System.Text.StringBuilder
        Dim SoukoCd As String = ""

        Try
            PO_ErrMsg = ""
            sb.Length = 0
            sb.AppendLine("SELECT DISTINCT SOUKO_CD 　")
            sb.AppendLine("FROM WC30_ZAIKO 　")
            sb.AppendLine("WHERE 　")
            sb.AppendLine("KANRI_NO <> '' AND 　")
            sb.AppendLine("KAISYA_CD ='" & gstrKaiCd & "'　")
            sb.AppendLine("ORDER BY 　")
            sb.AppendLine("SOUKO_CD　")

            intResult = gcnnMain.ExecuteAdapter(sb.ToString, m_dsZaiko, "Souko")
            Select Case intResult
                Case Com01Def.Com01Err.Ok
                    m_LstSouko = New List(Of String)
                    For intLoop As Integer = 0 To m_dsZaiko.Tables("Souko").Rows.Count - 1
                        m_LstSouko.Add(m_dsZaiko.Tables("Souko").Rows(intLoop).Item("SOUKO_CD").ToString.Trim)
                    Next
                ' The Inv result is accepted as success with an empty list. No Tanpin_ table is
                ' loaded, so ReCreateZaikoZan_Tanpin writes nothing.
                Case Com01Def.Com01Err.Inv
                    m_LstSouko = New List(Of String)
                    Return FKDef.APL_OK
                Case Else
                    PO_ErrMsg = "在庫設定　倉庫ｺｰﾄﾞの取得に失敗しました（単品管理商品）"
                    Exit Function
            End Select

            ' Unlike GetZaikoNormal, there is no zero filter: every serial row is loaded, and
            ' ReCreateZaikoZan_Tanpin writes one balance row for each.
            For intLoop As Integer = 0 To m_LstSouko.Count - 1
                SoukoCd = m_LstSouko(intLoop).ToString

                sb.Length = 0
                sb.AppendLine("SELECT　　")
                sb.AppendLine("WK.SOUKO_CD,　　")
                sb.AppendLine("WK.HIN_CD,　　")
                sb.AppendLine("WK.KANRI_NO,　　")
                sb.AppendLine("WK.ZAN_SUR,　　")
                sb.AppendLine("WK.ZAN_KIN,　")
                sb.AppendLine("M52.HIN_NM,　")
                sb.AppendLine("M52.TANI_NM,　")
                sb.AppendLine("M52.JIGYOU_CD,　")
                sb.AppendLine("M52.TANI_JUR,　")
                sb.AppendLine("M52.ZAIKO_YOUHI,　")
                sb.AppendLine("M52.TANPIN_FL　")
                sb.AppendLine("FROM WC30_ZAIKO AS WK　")
                sb.AppendLine("LEFT JOIN M52_HIN AS M52 ON　")
                sb.AppendLine("M52.HIN_CD = WK.HIN_CD AND 　")
                sb.AppendLine("M52.KAISYA_CD = WK.KAISYA_CD　")
                sb.AppendLine("WHERE 　　")
                sb.AppendLine("WK.SOUKO_CD = '" & SqlText(SoukoCd) & "' AND　")
                sb.AppendLine("WK.KANRI_NO <> '' AND WK.KAISYA_CD ='" & gstrKaiCd & "'　")

                ' The table name uses the trimmed code, matching the name ReCreateZaikoZan_Tanpin
                ' builds from m_LstSouko.
                intResult = gcnnMain.ExecuteAdapter(sb.ToString, m_dsZaiko, "Tanpin_" & SoukoCd)
                If intResult < 0 Then
                    PO_ErrMsg = "在庫集計に失敗しました（単品管理商品）"
                    Exit Function
                End If
            Next

            Return FKDef.APL_OK
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Stores the cutoff as the company's ZAIKO_KAISI_YMD operating value in C15_UNYO.
    ''' </summary>
    Private Function SetZaikoKaisiYmd(ByRef PO_ErrMsg As String) As Integer
        Dim sb As New System.Text.StringBuilder

        SetZaikoKaisiYmd = FKDef.APL_ERR
        Try
            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("UPDATE C15_UNYO SET UNYO_VAL = '" & m_DelSetlYmd & "' WHERE UNYO_KEY LIKE 'ZAIKO_KAISI_YMD' AND KAISYA_CD ='" & gstrKaiCd & "'")

            If gcnnMain.RunSql(sb.ToString) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "在庫開始日の更新に失敗しました"
                Exit Function
            End If

            SetZaikoKaisiYmd = FKDef.APL_OK
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Raises ST_KAZN_YMD in M57_TANPIN to the cutoff for rows dated earlier; dates already on or
    ''' after the cutoff are left alone. The comparison is on the stored strings.
    ''' </summary>
    Private Function SetTanpinZaikoKaisiYmd(ByRef PO_ErrMsg As String) As Integer
        Dim sb As New System.Text.StringBuilder

        SetTanpinZaikoKaisiYmd = FKDef.APL_ERR
        Try
            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("UPDATE M57_TANPIN SET ST_KAZN_YMD ='" & m_DelSetlYmd & "' WHERE ST_KAZN_YMD < '" & m_DelSetlYmd & "' AND KAISYA_CD = '" & gstrKaiCd & "' ")

            If gcnnMain.RunSql(sb.ToString) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "単品マスタ在庫登録日の更新に失敗しました"
                Exit Function
            End If
            SetTanpinZaikoKaisiYmd = FKDef.APL_OK
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Replaces the company's Touroku rows in R31_SOUKO_HIN up to the cutoff with one opening row
    ''' per entry in table Normal, dated on the cutoff.
    ''' </summary>
    Private Function ReCreateZaikoZan_Normal(ByRef PO_ErrMsg As String) As Integer
        Dim sb As New System.Text.StringBuilder
        Dim intResult As Com01Def.Com01Err

        ReCreateZaikoZan_Normal = FKDef.APL_ERR
        Try
            PO_ErrMsg = ""

            '必要な情報はワークテーブルに全て入っているのでワークからインサート
            sb.Length = 0
            ' This delete removes every Touroku row dated on or before the cutoff for the company,
            ' serial rows included, because it has no KANRI_NO condition. ReCreateZaikoZan_Tanpin
            ' inserts without deleting and relies on this having run first. Rows with other
            ' HIN_SYU_BNR values are left in place.
            sb.AppendLine("DELETE FROM R31_SOUKO_HIN ")
            sb.AppendLine("WHERE ")
            sb.AppendLine("HIN_SYU_BNR = '" & FKDef.genmHINSYU.Touroku & "' AND ")
            ' The comparison includes the cutoff, so Touroku rows dated on the cutoff itself are
            ' removed too. The new rows inserted below are dated on the cutoff.
            sb.AppendLine("INOUT_YMD <= '" & m_DelSetlYmd & "' AND ")
            sb.AppendLine("KAISYA_CD = '" & gstrKaiCd & "' ")

            intResult = gcnnMain.RunSql(sb.ToString)
            If intResult < 0 Then
                ' A lock error gets its own message and any other negative result a generic one;
                ' nothing is inserted in either case.
                If intResult = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他端末または自端末で処理中のため、既存在庫登録データの削除に失敗しました。"
                    Exit Function
                Else
                    PO_ErrMsg = "既存在庫登録データの削除に失敗しました。"
                    Exit Function
                End If
            End If
            ' Each row is inserted by its own statement. The loop stops at the first failure, and
            ' rows inserted before it are not removed here.
            For intLoop As Integer = 0 To m_dsZaiko.Tables("Normal").Rows.Count - 1
                With m_dsZaiko.Tables("Normal").Rows(intLoop)
                    sb.Length = 0
                    sb.AppendLine("INSERT INTO R31_SOUKO_HIN (")
                    sb.AppendLine(" KAISYA_CD, ")
                    sb.AppendLine(" SOUKO_CD, ")
                    sb.AppendLine(" HIN_CD, ")
                    sb.AppendLine(" DEN_YMD, ")
                    sb.AppendLine(" INOUT_YMD, ")
                    sb.AppendLine(" DEN_BNR_CD, ")
                    sb.AppendLine(" DATA_NO, ")
                    sb.AppendLine(" MEI_SEQ, ")
                    sb.AppendLine(" KANRI_NO, ")
                    sb.AppendLine(" DENKU_CD, ")
                    sb.AppendLine(" HIN_SYU_BNR, ")
                    sb.AppendLine(" SUR, ")
                    sb.AppendLine(" ZEIOFF, ")
                    sb.AppendLine(" TRK_YMD, ")
                    sb.AppendLine(" MNT_YMD, ")
                    sb.AppendLine(" INPMAN, ")
                    sb.AppendLine(" CNTER ")
                    sb.AppendLine(") VALUES (")
                    sb.AppendLine(" '" & gstrKaiCd & "', ")
                    sb.AppendLine(" '" & SqlText(CStr(.Item("SOUKO_CD")).Trim) & "' , ")
                    sb.AppendLine(" '" & SqlText(CStr(.Item("HIN_CD")).Trim) & "' , ")
                    sb.AppendLine(" '" & m_DelSetlYmd & "' , ")
                    sb.AppendLine(" '" & m_DelSetlYmd & "' , ")
                    ' No slip is referenced: DEN_BNR_CD blank, DATA_NO 0, MEI_SEQ 0, KANRI_NO and
                    ' DENKU_CD blank. SUR and ZEIOFF carry the work table's quantity and amount.
                    sb.AppendLine(" '', ")
                    sb.AppendLine(" 0, ")
                    sb.AppendLine(" 0, ")
                    sb.AppendLine(" '', ")
                    sb.AppendLine(" '', ")
                    sb.AppendLine(" '" & FKDef.genmHINSYU.Touroku & "', ")
                    sb.AppendLine(" " & CDec(.Item("ZAN_SUR")) & ", ")
                    sb.AppendLine(" " & CDec(.Item("ZAN_KIN")) & ", ")
                    sb.AppendLine(" '" & gcnnMain.GetSvrTime() & "' , ")
                    sb.AppendLine(" '" & gcnnMain.GetSvrTime() & "' , ")
                    sb.AppendLine(" '" & gstrInpMan & "' , ")
                    sb.AppendLine(" 0 ")
                    sb.AppendLine(")")

                    intResult = gcnnMain.RunSql(sb.ToString)
                    If intResult < 0 Then
                        Select Case intResult
                            ' PrKeyErr means a row with the same key already exists, for example
                            ' one written by another terminal after the delete above.
                            Case Com01Def.Com01Err.PrKeyErr
                                PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                                Exit Function
                            Case Com01Def.Com01Err.LockErr
                                PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                                Exit Function
                            Case Else
                                PO_ErrMsg = "在庫登録データの追加に失敗しました。"
                                Exit Function
                        End Select
                    End If
                End With
            Next

            Return FKDef.APL_OK
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Writes one opening row with quantity 1 per serial number per warehouse. For serial rows
    ''' whose summed quantity is not 1 it builds a DENKU_CD 712 slip line. Those lines are gathered
    ''' under one slip header per warehouse in m_lstNskNew.
    ''' </summary>
    Private Function ReCreateZaikoZan_Tanpin(ByRef PO_ErrMsg As String) As Integer
        Dim sb As New System.Text.StringBuilder
        Dim intResult As Com01Def.Com01Err
        Dim intRtn As Integer
        Dim typNsk As New CLS_D41_Nsk.gtypNskHd

        ReCreateZaikoZan_Tanpin = FKDef.APL_ERR

        Dim typNskBd As New CLS_D41_Nsk.gtypNskBd

        Dim SetlYmd As String = ""
        Dim MonYmd As String = ""
        Try
            m_lstNskNew = New List(Of CLS_D41_Nsk.gtypNskHd)

            '決算日を計算　過日付は不可
            intRtn = FK01_CalcKessanYmd(m_DelSetlYmd, SetlYmd)
            If intRtn <> FKDef.APL_OK Then
                If intRtn = FKDef.APL_INFO Then
                    PO_ErrMsg = "登録されている販売年度情報の最古の決算期より古い日付を" & vbCrLf & "入出庫日に入力することはできません。"
                End If
                Exit Function
            End If
            '購買年月を計算　過日付は不可
            FK01_CalcMonSimYmd(m_DelSetlYmd, MonYmd)

            PO_ErrMsg = ""

            For intLoop1 As Integer = 0 To m_LstSouko.Count - 1
                ' Header and body list are reset per warehouse, so lines from one warehouse never
                ' reach the next warehouse's slip.
                typNsk.Initialize()

                typNsk.Bd.Clear()

                '必要な情報はワークテーブルに全て入っているのでワークからインサート
                For intLoop2 As Integer = 0 To m_dsZaiko.Tables("Tanpin_" & m_LstSouko(intLoop1).ToString).Rows.Count - 1
                    With m_dsZaiko.Tables("Tanpin_" & m_LstSouko(intLoop1).ToString).Rows(intLoop2)
                        sb.Length = 0
                        sb.AppendLine("INSERT INTO R31_SOUKO_HIN (")
                        sb.AppendLine(" KAISYA_CD, ")
                        sb.AppendLine(" SOUKO_CD, ")
                        sb.AppendLine(" HIN_CD, ")
                        sb.AppendLine(" DEN_YMD, ")
                        sb.AppendLine(" INOUT_YMD, ")
                        sb.AppendLine(" DEN_BNR_CD, ")
                        sb.AppendLine(" DATA_NO, ")
                        sb.AppendLine(" MEI_SEQ, ")
                        sb.AppendLine(" KANRI_NO, ")
                        sb.AppendLine(" DENKU_CD, ")
                        sb.AppendLine(" HIN_SYU_BNR, ")
                        sb.AppendLine(" SUR, ")
                        sb.AppendLine(" ZEIOFF, ")
                        sb.AppendLine(" TRK_YMD, ")
                        sb.AppendLine(" MNT_YMD, ")
                        sb.AppendLine(" INPMAN, ")
                        sb.AppendLine(" CNTER ")
                        sb.AppendLine(") VALUES (")
                        sb.AppendLine(" '" & gstrKaiCd & "', ")
                        sb.AppendLine(" '" & SqlText(CStr(.Item("SOUKO_CD")).Trim) & "' , ")
                        sb.AppendLine(" '" & SqlText(CStr(.Item("HIN_CD")).Trim) & "' , ")
                        sb.AppendLine(" '" & m_DelSetlYmd & "' , ")
                        sb.AppendLine(" '" & m_DelSetlYmd & "' , ")
                        sb.AppendLine(" '', ")
                        sb.AppendLine(" 0, ")
                        sb.AppendLine(" 0, ")
                        ' KANRI_NO is written untrimmed, unlike SOUKO_CD and HIN_CD.
                        sb.AppendLine(" '" & SqlText(CStr(.Item("KANRI_NO"))) & "', ")
                        sb.AppendLine(" '', ")
                        sb.AppendLine(" '" & FKDef.genmHINSYU.Touroku & "', ")
                        ' Each serial number is booked as exactly 1 unit whatever ZAN_SUR is; the
                        ' difference goes on the adjustment line below.
                        sb.AppendLine(" 1, ")
                        sb.AppendLine(" " & CDec(.Item("ZAN_KIN")) & ", ")
                        sb.AppendLine(" '" & gcnnMain.GetSvrTime() & "' , ")
                        sb.AppendLine(" '" & gcnnMain.GetSvrTime() & "' , ")
                        sb.AppendLine(" '" & gstrInpMan & "' , ")
                        sb.AppendLine(" 0 ")
                        sb.AppendLine(")")

                        intResult = gcnnMain.RunSql(sb.ToString)
                        If intResult < 0 Then
                            Select Case intResult
                                Case Com01Def.Com01Err.PrKeyErr
                                    PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                                    Exit Function
                                Case Com01Def.Com01Err.LockErr
                                    PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                                    Exit Function
                                Case Else
                                    PO_ErrMsg = "在庫登録データの追加に失敗しました。"
                                    Exit Function
                            End Select
                        End If

                        ' The adjustment line's SUR is 1 − ZAN_SUR: ZAN_SUR 0 gives 1, ZAN_SUR 3
                        ' gives −2, and ZAN_SUR 1 adds no line. The slip names this warehouse as
                        ' SYUSOUKO_CD.
                        If CDec(.Item("ZAN_SUR")) <> 1 Then '数量が1以外の場合
                            typNskBd.MEI_SEQ = intLoop2 + 1
                            typNskBd.LINE_NO = typNskBd.MEI_SEQ
                            typNskBd.DENKU_CD = "712"
                            typNskBd.HIN_CD = CStr(.Item("HIN_CD"))
                            ' These fields come through the LEFT JOIN to M52_HIN. If the item is
                            ' missing there, converting DBNull with CStr, CDec, CInt or CBool
                            ' throws, and the catch reports the error.
                            typNskBd.HIN_NM1 = CStr(.Item("HIN_NM"))
                            typNskBd.KIKAKU = CStr(.Item("KANRI_NO"))
                            typNskBd.HIN_SYU_CD = ""
                            typNskBd.SUR = (CDec(.Item("ZAN_SUR")) - 1) * -1
                            typNskBd.TANI_NM = CStr(.Item("TANI_NM"))
                            typNskBd.BIKOU = "ﾃﾞｰﾀ削除調整"
                            typNskBd.Hin_JIGYOU_CD = CStr(.Item("JIGYOU_CD"))
                            typNskBd.Hin_TANI_JUR = CDec(.Item("TANI_JUR"))
                            typNskBd.Hin_ZAIKO_YOUHI = CType(CInt(.Item("ZAIKO_YOUHI")), FKDef.genmZaikoYouhi)
                            typNskBd.Hin_TANPIN_FL = CBool(.Item("TANPIN_FL"))

                            typNskBd.INPMAN = gstrInpMan
                            ' Both the body lines and the header are marked with KousinSiji Add.
                            typNskBd.KousinSiji = CLS_D41_Nsk.enmKouSiji.Add

                            typNsk.Bd.Add(typNskBd)
                        End If
                    End With
                Next

                ' A header is added only when the warehouse produced at least one line, so a
                ' warehouse whose serial rows all have ZAN_SUR 1 gets no slip.
                If typNsk.Bd.Count <> 0 Then
                    typNsk.KAISYA_CD = gstrKaiCd

                    ' SetlYmd, MonYmd and the cutoff are computed once before the loop, so every
                    ' slip from one run shares them.
                    typNsk.SETL_YMD = SetlYmd
                    typNsk.MON_SIMYMD = MonYmd
                    typNsk.DEN_YMD = m_DelSetlYmd
                    typNsk.DENKU_CD = "712"
                    typNsk.NYUSOUKO_CD = ""
                    typNsk.SYUSOUKO_CD = m_LstSouko(intLoop1).ToString

                    typNsk.TAN_CD = gstrInpMan
                    typNsk.BUKA_CD = gstrInpBuka
                    typNsk.JIGYOU_CD = gstrInpJigyou

                    typNsk.TEKI_CD = ""
                    typNsk.TEKI_NM = "ﾃﾞｰﾀ削除の調整"

                    typNsk.INPMAN = gstrInpMan
                    typNsk.KousinSiji = CLS_D41_Nsk.enmKouSiji.Add

                    m_lstNskNew.Add(typNsk)
                End If
            Next

            Return FKDef.APL_OK
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Doubles each apostrophe so a value can sit inside a quoted SQL literal, so O'K becomes O''K.
    ''' Nothing returns an empty string.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''")
    End Function

End Module
