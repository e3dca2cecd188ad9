''' <summary>
''' Collects the bill-to customers that share a payment group with a source bill-to code and works
''' out a billed amount for each. GetNyukinGrp reads its conditions from MDL_D72_Main.m_Joken and
''' m_NykMoto, loads the source code and its group partners into the shared SeqskTable, and fills
''' SIME_YMD_NEW on every row through FK01_CalcSimeYmd. GetSeqGaku must run afterwards, because it
''' only walks the rows already in SeqskTable: it runs one R12_SEIQ query per row and writes
''' SEIQ_KIN, and optionally FURIKAE_KIN, back into those rows. Both functions return 0 on success
''' and -255 on any failure, with the reason in PO_ErrMsg.
''' </summary>
Module NyukinGroupModule

#Region "共通クラス"
    ''' <summary>
    ''' Condition set of four strings; the queries below read the same field names from
    ''' MDL_D72_Main.m_Joken rather than from an instance declared here.
    ''' </summary>
    Structure Joken
        Dim SeqskCd_Moto As String
        Dim NyukinGrpKbn As String
        Dim DenYmd_Moto As String
        Dim Syukei_SeiqYmd As String
        ''' <summary>
        ''' Resets every field to an empty string so no condition is left over from a previous use.
        ''' </summary>
        Public Sub Initialize()
            Me.SeqskCd_Moto = ""
            Me.NyukinGrpKbn = ""
            Me.DenYmd_Moto = ""
            Me.Syukei_SeiqYmd = ""
        End Sub
    End Structure
    ''' <summary>
    ''' Shared between the two functions: GetNyukinGrp replaces it and GetSeqGaku updates its rows
    ''' in place, so calling GetSeqGaku first just loops over an empty table and returns 0.
    ''' </summary>
    Public SeqskTable As New DataTable
#End Region

#Region "同じ入金グループ取得"

    Public Function GetNyukinGrp(ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 on every early exit or exception; only a full pass through both loops reaches
        ' the assignment of 0.
        GetNyukinGrp = -255
        Dim strSQL As New Text.StringBuilder
        Dim ds As DataSet = Nothing
        Try
            PO_ErrMsg = ""
            ds = New DataSet

            ' Pass 0 fetches the source bill-to code itself and pass 1 fetches every other parent
            ' code with the same NYUKIN_GRP_KBN; both write under the table name seqsk of one
            ' DataSet, and ORDER BY sorts within each pass only.
            For ii As Integer = 0 To 1
                strSQL.Length = 0
                strSQL.AppendLine("SELECT ")
                strSQL.AppendLine(" A.*, ")
                strSQL.AppendLine(" ISNULL(M28.BUKA_CD,'') AS BUKA_CD, ")
                strSQL.AppendLine(" ISNULL(M28.JIGYOU_CD,'') AS JIGYOU_CD, ")
                strSQL.AppendLine(" ISNULL(M20.JIGYOU_RM,'') AS JIGYOU_RM, ")
                strSQL.AppendLine(" ISNULL(M23.KAISYU_NM,'') AS KAISYU_NM, ")
                strSQL.AppendLine(" ISNULL(D71.DATA_NO,0) AS KO_DATA_NO, ")
                strSQL.AppendLine(" ISNULL(D71.TOTAL_KIN,0) AS KO_TOTAL_KIN, ")
                strSQL.AppendLine(" ISNULL(D71.TENSO_FL,0) AS KO_TENSO_FL, ")
                ' DENKU_CD is fixed at '660' here and in the C06 join below, so every row carries
                ' the same slip-type name.
                strSQL.AppendLine(" '660'AS DENKU_CD, ")
                strSQL.AppendLine(" ISNULL(C06.DENKU_RM,0) AS DENKU_RM, ")
                ' Empty and zero columns exist only so the later loops can write SIME_YMD_NEW,
                ' SEIQ_KIN and FURIKAE_KIN into them; DECIMAL(11,0) sets their type.
                strSQL.AppendLine(" '' AS SIME_YMD_NEW, ")
                strSQL.AppendLine(" CAST('0' AS DECIMAL(" & 11 & ", 0)) AS SEIQ_KIN, ")
                strSQL.AppendLine(" CAST('0' AS DECIMAL(" & 11 & ", 0)) AS FURIKAE_KIN ")
                strSQL.AppendLine("FROM ")
                strSQL.AppendLine("/* 請求先コードで集約　=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=ここから */")
                strSQL.AppendLine("(")
                strSQL.AppendLine("SELECT ")
                strSQL.AppendLine(" M32.SEQSK_CD, ")
                strSQL.AppendLine(" M32.TOKSK_NM1, ")
                strSQL.AppendLine(" M32.TOKSK_NM2, ")
                strSQL.AppendLine(" M32.TOKSK_RM, ")
                strSQL.AppendLine(" M32.SEIQ_SIM_YMD, ")
                strSQL.AppendLine(" M32.SEIQ_KAKUTEI_YMD, ")
                strSQL.AppendLine(" M32.EIG_TNT_CD, ")
                strSQL.AppendLine(" M32.SIME_TYPE, ")
                strSQL.AppendLine(" M32.SIME_YMD1, ")
                strSQL.AppendLine(" M32.CHUKET_MD, ")
                strSQL.AppendLine(" M32.HONKET_MD, ")
                strSQL.AppendLine(" M32.SEIQ_FL, ")
                strSQL.AppendLine(" M32.CNTER AS CNTER_Seq, ")
                strSQL.AppendLine(" M32.KAISYU_CD1, ")
                strSQL.AppendLine(" ISNULL(M63.ST_SEZN_YMD,'') AS ST_SEZN_YMD, ")
                strSQL.AppendLine(" ISNULL(M63.ST_SEZN_KIN,0) AS ST_SEZN_KIN ")
                strSQL.AppendLine("FROM ")
                strSQL.AppendLine("M32_TOKSK AS M32 ")
                ' Balance rows are summed per bill-to code, taking the latest ST_SEZN_YMD and the
                ' total ST_SEZN_KIN; a code with no balance rows gets '' and 0 through ISNULL.
                strSQL.AppendLine("LEFT JOIN ( ")
                strSQL.AppendLine(" /* 請求先残高ファイルを請求先コードで集計　========ここから　*/")
                strSQL.AppendLine(" SELECT ")
                strSQL.AppendLine("  SEQSK_CD, ")
                strSQL.AppendLine("  MAX(ST_SEZN_YMD) AS ST_SEZN_YMD, ")
                strSQL.AppendLine("  SUM(ST_SEZN_KIN) AS ST_SEZN_KIN ")
                strSQL.AppendLine(" FROM ")
                strSQL.AppendLine("  M63_SEQSK_ZAN ")
                strSQL.AppendLine(" WHERE ")
                If ii = 0 Then
                    strSQL.AppendLine(" SEQSK_CD = '" & Com06.Com06_ForSql(MDL_D72_Main.m_Joken.SeqskCd_Moto, False) & "' AND ")
                Else
                    strSQL.AppendLine(" SEQSK_CD <> '" & Com06.Com06_ForSql(MDL_D72_Main.m_Joken.SeqskCd_Moto, False) & "' AND ")
                End If
                strSQL.AppendLine(" KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                strSQL.AppendLine(" GROUP BY SEQSK_CD ")
                strSQL.AppendLine(" /* 請求先残高ファイルを請求先コードで集計　========ここまで　*/")
                strSQL.AppendLine(") AS M63 ON ")
                strSQL.AppendLine(" M63.SEQSK_CD = M32.SEQSK_CD ")
                strSQL.AppendLine("WHERE ")
                If ii = 0 Then
                    strSQL.AppendLine(" M32.SEQSK_CD = '" & Com06.Com06_ForSql(MDL_D72_Main.m_Joken.SeqskCd_Moto, False) & "' AND ")
                Else
                    strSQL.AppendLine(" M32.SEQSK_CD <> '" & Com06.Com06_ForSql(MDL_D72_Main.m_Joken.SeqskCd_Moto, False) & "' AND ")
                End If
                ' Only parent records whose SIYO_KBN is one of the two listed values are taken, so
                ' the group is limited to the same company and payment group.
                strSQL.AppendLine(" M32.OYA_FL = " & FKDef.genmOyaFl.Oya & " AND ")
                strSQL.AppendLine(" M32.NYUKIN_GRP_KBN = '" & Com06.Com06_ForSql(MDL_D72_Main.m_Joken.NyukinGrpKbn, False) & "' AND ")
                strSQL.AppendLine(" (M32.SIYO_KBN = " & FKDef.genmSiyoKbn.SiyoOn & " OR M32.SIYO_KBN = " & FKDef.genmSiyoKbn.Siyousi & ") AND ")
                strSQL.AppendLine(" M32.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                strSQL.AppendLine("/* 請求先コードで集約　=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=ここまで */")
                strSQL.AppendLine(" ) AS A ")
                strSQL.AppendLine("LEFT JOIN M23_KAISYU AS M23 ON ")
                strSQL.AppendLine(" M23.KAISYU_CD = A.KAISYU_CD1 AND ")
                strSQL.AppendLine(" M23.LINE_NO = 1 AND ")
                strSQL.AppendLine(" M23.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                ' Department and office names come through a chain: sales staff gives BUKA_CD,
                ' which gives JIGYOU_CD; any missing link leaves '' through ISNULL.
                strSQL.AppendLine("LEFT JOIN M29_TANTO AS M29 ON ")
                strSQL.AppendLine(" M29.TAN_CD = A.EIG_TNT_CD AND ")
                strSQL.AppendLine(" M29.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                strSQL.AppendLine("LEFT JOIN M28_BUKA AS M28 ON ")
                strSQL.AppendLine(" M28.BUKA_CD = M29.BUKA_CD AND ")
                strSQL.AppendLine(" M28.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                strSQL.AppendLine("LEFT JOIN M20_JIGYOUSYO AS M20 ON ")
                strSQL.AppendLine(" M20.JIGYOU_CD = M28.JIGYOU_CD AND ")
                strSQL.AppendLine(" M20.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                strSQL.AppendLine(" LEFT JOIN C06_DENKU AS C06 ON ")
                strSQL.AppendLine(" C06.DENKU_CD = '660' AND ") '修正位置
                strSQL.AppendLine(" C06.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                ' Matches payment headers created from the source payment's DATA_NO for this
                ' bill-to code; with no match KO_DATA_NO is 0, which GetSeqGaku uses to decide
                ' FURIKAE_KIN.
                strSQL.AppendLine("LEFT JOIN D71_NYUKN_HD AS D71 ON ")
                strSQL.AppendLine(" D71.FURI_OYA_DATA_NO = " & MDL_D72_Main.m_NykMoto.DATA_NO & " AND ")
                strSQL.AppendLine(" D71.SEQSK_CD = A.SEQSK_CD AND ")
                strSQL.AppendLine(" D71.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                strSQL.AppendLine("ORDER BY A.SEQSK_CD ")
                ' Any non-zero result counts as failure here, and the function exits with -255.
                If FK01.gcnnMain.ExecuteAdapter(strSQL.ToString, ds, "seqsk") <> 0 Then
                    PO_ErrMsg = "同じ入金グループの請求先データ取得に失敗しました"
                    Exit Function
                End If
            Next

            ' Only the first table of the DataSet becomes SeqskTable.
            SeqskTable = ds.Tables(0)

            '請求締め年月日の採番
            For ii As Integer = 0 To SeqskTable.Rows.Count - 1
                Dim SeqskData As DataRow = SeqskTable.Rows(ii)
                Dim strSimeYmdTo(3) As String 'xxxxxxxx SYORI,   KAIKAKU,     ASMD,       SIMD      xxxxxxxx
                strSimeYmdTo(0) = ""
                ' Closing day is left-padded to two digits, e.g. 5 becomes "05", before it goes
                ' into the second slot of the array.
                strSimeYmdTo(1) = CStr(SeqskData.Item("SIME_YMD1")).PadLeft(2, "0"c)
                strSimeYmdTo(2) = ""
                strSimeYmdTo(3) = ""

                Dim strSimeYmdKaikaku(1) As String 'xxxxx  CHUKET_MD, HONKET_MD xxxxx
                strSimeYmdKaikaku(0) = SeqskData.Item("CHUKET_MD")
                strSimeYmdKaikaku(1) = SeqskData.Item("HONKET_MD")

                Dim strSimeYmdNew As String = "" 'xxxxx  請求予定月、請求予定日 xxxxx
                ' The new closing date is worked out from the source slip date, the row's closing
                ' type, the padded closing day and the two settlement month-days, and comes back
                ' in strSimeYmdNew.
                FK01.FK01_CalcSimeYmd(MDL_D72_Main.m_Joken.DenYmd_Moto, CType(SeqskData.Item("SIME_TYPE"), FKDef.genmSimeType), strSimeYmdTo, strSimeYmdKaikaku, strSimeYmdNew)

                ' The result is passed through Com06_DDto99 before being stored in the row's
                ' SIME_YMD_NEW.
                SeqskTable.Rows(ii).Item("SIME_YMD_NEW") = Com06.Com06_DDto99(strSimeYmdNew)

            Next

            GetNyukinGrp = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this module and
            ' function under the exception text.
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        Finally
            ' Disposal errors are swallowed so they cannot replace the result or message already
            ' set.
            Try
                If ds IsNot Nothing Then ds.Dispose()
            Catch ex As Exception
            End Try
        End Try
    End Function

#End Region

#Region "入金額取得"
    '同じ入金グループの請求先コードごとの入金額を算出
    Public Function GetSeqGaku(ByVal PI_SimeYmd As String, ByVal PI_SetFurikaeKin As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Rows updated before a failure keep their new SEIQ_KIN and FURIKAE_KIN values even though
        ' -255 is returned.
        GetSeqGaku = -255
        Dim strSQL As New Text.StringBuilder
        Dim ds As DataSet = Nothing
        Try
            PO_ErrMsg = ""

            '請求先の集計  2020/02/07 売掛消込取消（減額回収によるパターン）
            For ii As Integer = 0 To SeqskTable.Rows.Count - 1
                Dim SeqskData As DataRow = SeqskTable.Rows(ii)
                strSQL.Length = 0
                strSQL.AppendLine("SELECT ")
                strSQL.AppendLine(" RUI.SEQSK_CD, ")
                ' Slips with DEN_BNR_CD '6' add ZEI to the pre-tax amount; every other slip adds
                ' IKKATUZEI instead; ISNULL turns a null sum into 0.
                strSQL.AppendLine(" IsNull(SUM(CASE RUI.DEN_BNR_CD WHEN  '6' THEN (RUI.ZEIOFF + RUI.ZEI)  ELSE (RUI.ZEIOFF + RUI.IKKATUZEI) END),0) AS SEIQ_KIN ")
                strSQL.AppendLine("FROM ")
                strSQL.AppendLine("R12_SEIQ AS RUI ")
                strSQL.AppendLine(" LEFT JOIN C06_DENKU AS DN ON ")
                strSQL.AppendLine("  (DN.DENKU_CD = RUI.DENKU_CD AND DN.KAISYA_CD = '" & FK01.gstrKaiCd & "') ")
                strSQL.AppendLine("WHERE ")
                strSQL.AppendLine(" RUI.SEQSK_CD = '" & Com06.Com06_ForSql(CStr(SeqskData.Item("SEQSK_CD")).Trim, False) & "' AND ")
                ' Only billing dates after the latest balance date and up to PI_SimeYmd are
                ' counted, both passed through Com06_DDto99 first.
                strSQL.AppendLine(" RUI.SEIQ_YMD > '" & Com06.Com06_ForSql(Com06.Com06_DDto99(CStr(SeqskData.Item("ST_SEZN_YMD")).Trim), False) & "' AND ")
                strSQL.AppendLine(" RUI.SEIQ_YMD <= '" & Com06.Com06_ForSql(Com06.Com06_DDto99(PI_SimeYmd), False) & "' AND ")
                ' Rows must have DEN_BNR_CD 5 or 6, or DENKU_CD 961 or 991.
                strSQL.AppendLine(" (RUI.DEN_BNR_CD = '6' OR ")
                strSQL.AppendLine("  RUI.DEN_BNR_CD = '5' OR ")
                strSQL.AppendLine("  RUI.DENKU_CD = '961' OR ")
                strSQL.AppendLine("  RUI.DENKU_CD = '991') AND ")
                strSQL.AppendLine(" RUI.KEIJO_FL = " & FKDef.genmKeijoFl.Zumi & " AND ")
                strSQL.AppendLine(" RUI.KEIJO_FL = " & FKDef.genmKeijoFl.Zumi & " AND ")
                ' Because this condition is on the left-joined C06 table, rows with no matching
                ' slip type drop out of the sum.
                strSQL.AppendLine(" DN.GENKAKE_FL = " & FKDef.genmGenKakeFl.Kake & " AND ") '修正位置 
                strSQL.AppendLine(" RUI.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                strSQL.AppendLine("GROUP BY RUI.SEQSK_CD ")

                ds = New DataSet
                ' Unlike GetNyukinGrp, only a negative result counts as failure here.
                If FK01.gcnnMain.ExecuteAdapter(strSQL.ToString, ds, "") < 0 Then
                    PO_ErrMsg = "請求額の取得に失敗しました（請求先コード[" & CStr(SeqskData.Item("SEQSK_CD")).Trim & "])"
                    Exit Function
                End If
                ' GROUP BY gives no row when nothing matches, so the balance alone is used then;
                ' e.g. ST_SEZN_KIN 10000 plus a sum of 2500 gives SEIQ_KIN 12500, or 10000 with no
                ' rows.
                If ds.Tables(0).Rows.Count > 0 Then
                    SeqskData.Item("SEIQ_KIN") = CDec(SeqskData.Item("ST_SEZN_KIN")) + CDec(ds.Tables(0).Rows(0).Item("SEIQ_KIN"))
                Else
                    SeqskData.Item("SEIQ_KIN") = CDec(SeqskData.Item("ST_SEZN_KIN"))
                End If
                ' When the flag is False, FURIKAE_KIN keeps whatever value the row already has.
                If PI_SetFurikaeKin = True Then
                    ' A non-zero KO_DATA_NO means a header from the source payment exists for this
                    ' code, so its total becomes the transfer amount; otherwise it is set to 0.
                    If CInt(SeqskData.Item("KO_DATA_NO")) <> 0 Then
                        SeqskData.Item("FURIKAE_KIN") = SeqskData.Item("KO_TOTAL_KIN")
                    Else
                        SeqskData.Item("FURIKAE_KIN") = 0
                    End If
                End If

            Next

            GetSeqGaku = 0
        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        Finally
            Try
                If ds IsNot Nothing Then ds.Dispose()
            Catch ex As Exception
            End Try
        End Try
    End Function
#End Region

End Module
