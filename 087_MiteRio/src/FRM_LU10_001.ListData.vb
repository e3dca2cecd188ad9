' Builds the SQL that picks the billing codes for a monthly closing run, shows the loaded results
' in the spread, and opens the reference dialog for one selected row. MakeSqlReadTuki_from_Mst and
' MakeSqlReadTuki_from_Denpyo each return a query of company and billing code, one from the
' customer master and one from sales slips, filtered by the same screen inputs. MakeSqlReadTuki
' wraps both in a UNION ALL, joins the master and lookup tables and sorts by billing code.
' SpdDataSetting writes m_Result into spd1_Main row for row, so a spread row index is also an
' m_Result index. ShowSankou relies on that when GetSankouBtnEnabled reports the selected row.
Partial Public Class FRM_LU10_001
    Inherits MiteRio.FRM_COM01_001
    '---------------------------------------------------------------------------------------
    ' Class Name   : FRM_LU10_001
    ' 機能         : 請求締切処理
    '---------------------------------------------------------------------------------------

    '---共通定数定義-------------------------------------------------------------------------
    ' 画面情報

    '---メンバー変数-------------------------------------------------------------------------
    '検索結果保管エリア

    '---コントロール-------------------------------------------------------------------------

    Private Function MakeSqlReadTuki(PI_SqlFromMst As String, PI_SqlFromDenpyo As String,
                              ByRef PO_Sql As String, ByRef PO_ErrMsg As String) As Integer
        '********************************************************************************
        '* [機能]     請求書用SQL文（SEQSK_CD順、請求情報）を作成する
        '* [引数]     ByVal PI_SqlFromMst  :マスタから抽出するSQL文
        '*            ByVal PI_SqlFromDenpyo :伝票から抽出するSQL文
        '*            ByRef PO_Sql         :SQL文
        '*            ByRef PO_ErrMsg      :エラーメッセージ
        '* [戻り値]   0   : 正常
        '*            -255 : 異常
        '********************************************************************************
        '---ローカル変数
        Dim Ret As Integer = -255     '戻り値
        Dim tmpSb As New System.Text.StringBuilder

        Try
            ' Outputs are cleared first, so on failure the caller gets an empty SQL string and a
            ' return value still at -255, because Ret becomes 0 only after the whole statement is
            ' built.
            PO_Sql = ""
            PO_ErrMsg = ""
            tmpSb.Length = 0

            tmpSb.AppendLine("SELECT ")
            tmpSb.AppendLine(" Z1.SEQSK_CD, ")

            tmpSb.AppendLine(" M32.TOKSK_NM1, M32.TOKSK_NM2, M32.TOKSK_RM, ")
            tmpSb.AppendLine(" M32.SIME_YMD1, M32.KAISYU_CD1, ")
            tmpSb.AppendLine(" M32.CHUKET_MD, M32.CHUKET_KAISYU_CD, ")
            tmpSb.AppendLine(" M32.HONKET_MD, M32.HONKET_KAISYU_CD, ")
            tmpSb.AppendLine(" M32.KNG_HSU_FL, ")
            tmpSb.AppendLine(" M32.EIG_TNT_CD, M32.TOKSK_BNR_CD, ")
            tmpSb.AppendLine(" M32.TAX_PROC_FL, M32.TAX_HSU_FL, ")
            tmpSb.AppendLine(" M32.SEIQ_SIM_YMD, ")                     '請求締日
            tmpSb.AppendLine(" M32.SIME_TIME, ")                        '締時刻
            tmpSb.AppendLine(" M32.SEIQ_KAKUTEI_YMD, ")                 '請求確定日
            tmpSb.AppendLine(" M32.KAKUTEI_TIME, ")                     '確定時刻
            tmpSb.AppendLine(" M32.SIME_GO_HENKO_FL, ")                 '締後変更
            tmpSb.AppendLine(" M32.NYUKIN_GRP_KBN, ")                   '入金グループ
            tmpSb.AppendLine(" M32.CNTER, ")                            '得意先CNTER

            ' These are left-joined values, so a customer with no M63 row gets eight spaces as the
            ' previous billing date and 0 as the previous amount instead of NULL.
            tmpSb.AppendLine(" ISNULL(M63.ST_SEZN_YMD, SPACE(8)) AS ST_SEZN_YMD, ")  '前回請求日
            tmpSb.AppendLine(" ISNULL(M63.ST_SEZN_KIN, 0) AS ST_SEZN_KIN, ")         '前回請求額

            tmpSb.AppendLine(" ISNULL(M29.BUKA_CD, '') AS M29_BUKA_CD, ")
            tmpSb.AppendLine(" ISNULL(M28.JIGYOU_CD, '') AS M28_JIGYOU_CD, ")

            ' Each collection-name lookup falls back to an empty string when the code has no
            ' matching M23 row.
            tmpSb.AppendLine(" ISNULL(M23_1.KAISYU_NM, '') AS KAISYU_NM1, ")
            tmpSb.AppendLine(" ISNULL(M23_C.KAISYU_NM, '') AS CHUKET_KAISYU_NM, ")
            tmpSb.AppendLine(" ISNULL(M23_H.KAISYU_NM, '') AS HONKET_KAISYU_NM ")

            tmpSb.AppendLine("FROM ")

            tmpSb.AppendLine(" (")
            tmpSb.AppendLine("SELECT ")
            ' The GROUP BY below collapses the UNION ALL to one row per company and billing code.
            ' For example, if code A comes back once from the master query and once from the slip
            ' query, the UNION ALL holds two rows for A and the grouping leaves one.
            tmpSb.AppendLine(" Z2.KAISYA_CD, Z2.SEQSK_CD ")
            tmpSb.AppendLine("FROM ")
            tmpSb.AppendLine(" (")

            tmpSb.AppendLine(" (")
            ' Both inner queries are pasted in verbatim. Each must return exactly two columns,
            ' company code then billing code, or the UNION ALL and the Z2 column references fail.
            tmpSb.AppendLine(PI_SqlFromMst)
            tmpSb.AppendLine(" )")

            tmpSb.AppendLine(" UNION ALL ")

            tmpSb.AppendLine(" (")
            tmpSb.AppendLine(PI_SqlFromDenpyo)
            tmpSb.AppendLine(" )")

            tmpSb.AppendLine(" ) AS Z2")
            tmpSb.AppendLine("GROUP BY ")
            tmpSb.AppendLine(" Z2.KAISYA_CD, Z2.SEQSK_CD ")
            tmpSb.AppendLine(" ) AS Z1 ")

            ' This is an inner join, so a billing code with no customer master row for this
            ' company is dropped from the result. The joins that follow are left joins and keep
            ' the row when a lookup is missing.
            tmpSb.AppendLine(" INNER JOIN M32_TOKSK AS M32 ON ")
            tmpSb.AppendLine("   M32.TOKSK_CD = Z1.SEQSK_CD AND ")
            tmpSb.AppendLine("   M32.KAISYA_CD = '" & gstrKaiCd & "' ")

            tmpSb.AppendLine(" LEFT JOIN M63_SEQSK_ZAN AS M63 ON ")
            tmpSb.AppendLine("   M63.SEQSK_CD = Z1.SEQSK_CD AND ")
            tmpSb.AppendLine("   M63.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' The sales rep's department comes from M29, and the business code then comes from M28
            ' through that department. A missing rep therefore leaves both fields empty.
            tmpSb.AppendLine(" LEFT JOIN M29_TANTO AS M29 ON ")
            tmpSb.AppendLine("   M29.TAN_CD = M32.EIG_TNT_CD AND ")
            tmpSb.AppendLine("   M29.KAISYA_CD = '" & gstrKaiCd & "' ")

            tmpSb.AppendLine(" LEFT JOIN M28_BUKA AS M28 ON ")
            tmpSb.AppendLine("   M28.BUKA_CD = M29.BUKA_CD AND ")
            tmpSb.AppendLine("   M28.KAISYA_CD = '" & gstrKaiCd & "' ")

            tmpSb.AppendLine(" LEFT JOIN M23_KAISYU AS M23_1 ON ")
            tmpSb.AppendLine("   M23_1.KAISYU_CD = M32.KAISYU_CD1 AND ")
            tmpSb.AppendLine("   M23_1.LINE_NO = 1 AND ")
            tmpSb.AppendLine("   M23_1.KAISYA_CD = '" & gstrKaiCd & "' ")

            tmpSb.AppendLine(" LEFT JOIN M23_KAISYU AS M23_C ON ")
            tmpSb.AppendLine("   M23_C.KAISYU_CD = M32.CHUKET_KAISYU_CD AND ")
            tmpSb.AppendLine("   M23_C.LINE_NO = 1 AND ")
            tmpSb.AppendLine("   M23_C.KAISYA_CD = '" & gstrKaiCd & "' ")

            tmpSb.AppendLine(" LEFT JOIN M23_KAISYU AS M23_H ON ")
            tmpSb.AppendLine("   M23_H.KAISYU_CD = M32.HONKET_KAISYU_CD AND ")
            tmpSb.AppendLine("   M23_H.LINE_NO = 1 AND ")
            tmpSb.AppendLine("   M23_H.KAISYA_CD = '" & gstrKaiCd & "' ")

            tmpSb.AppendLine("ORDER BY ")
            tmpSb.AppendLine(" Z1.SEQSK_CD ")

            '出力
            PO_Sql = tmpSb.ToString
            Ret = 0

        Catch ex As Exception
            ' StackTrace is created inside the Catch, so frame 0 is this method. The message gives
            ' the exception text, the declaring type and the method name, and the function still
            ' returns -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
            & vbCrLf _
            & vbCrLf _
            & st.GetMethod.ReflectedType.ToString _
            & vbCrLf _
            & st.GetMethod.Name

        End Try

        Return Ret

    End Function

    Private Function MakeSqlReadTuki_from_Mst(ByRef PO_Sql As String, ByRef PO_ErrMsg As String) As Integer
        '********************************************************************************
        '* [機能]     ①：SQL文（請求情報）を作成する
        '* [引数]     ByRef PO_Sql         :SQL文
        '*            ByRef PO_ErrMsg      :エラーメッセージ
        '* [戻り値]   0   : 正常
        '*            -255 : 異常
        '********************************************************************************
        '---ローカル変数
        Dim Ret As Integer = -255     '戻り値
        Dim tmpSb As New System.Text.StringBuilder

        Try
            PO_Sql = ""
            PO_ErrMsg = ""
            tmpSb.Length = 0

            ' Selects customers from the master whose closing day falls on the entered date. Only
            ' in-use customers on credit terms (Kake) with monthly closing (Tuki) are included.
            tmpSb.AppendLine("SELECT ")
            tmpSb.AppendLine(" M32.KAISYA_CD, M32.SEQSK_CD ")
            tmpSb.AppendLine("FROM ")
            tmpSb.AppendLine(" M32_TOKSK AS M32 ")

            tmpSb.AppendLine("WHERE ")
            tmpSb.AppendLine(" M32.SIYO_KBN <> " & FKDef.genmSiyoKbn.SiyoOff & " AND ")
            tmpSb.AppendLine(" M32.GENKAKE_FL = " & FKDef.genmGenKakeFl.Kake & " AND ")
            tmpSb.AppendLine(" M32.SIME_TYPE = " & FKDef.genmSimeType.Tuki & " AND ")

            tmpSb.AppendLine(" (")
            ' Substring(6, 2) takes the last two characters of the eight-character converted date,
            ' and CInt turns them into an integer, so "05" compares with SIME_YMD1 as 5.
            ' Substring(4, 4) takes the four characters before them for the string comparisons
            ' with the interim and final settlement month-days. A converted value shorter than
            ' eight characters throws, and the method returns -255.
            tmpSb.AppendLine("(M32.SIME_YMD1 = " & CInt(Com06.Com06_DDto99(txtSimeYmd.Text).Substring(6, 2)) & ")")
            tmpSb.AppendLine(" OR (M32.CHUKET_MD = '" & Com06.Com06_DDto99(txtSimeYmd.Text).Substring(4, 4) & "')")
            tmpSb.AppendLine(" OR (M32.HONKET_MD = '" & Com06.Com06_DDto99(txtSimeYmd.Text).Substring(4, 4) & "')")
            ' Each optional condition below ends with " AND ", and the company condition at the
            ' end has none. The WHERE clause stays well-formed however many filters are added, so
            ' the company condition must stay last.
            tmpSb.AppendLine(") AND ")

            '入力された条件をwhere句に追記
            If Trim(txtSeqskCd_Fr.Text) <> "" Then            '請求書コード(自)
                ' In this master query the range is applied to TOKSK_CD, while the slip query
                ' applies it to D11.SEQSK_CD. Quotes are doubled so the typed text stays inside
                ' the SQL string literal.
                tmpSb.AppendLine(" M32.TOKSK_CD >= '" & Replace(txtSeqskCd_Fr.Text, "'", "''") & "' AND ")
            End If
            If Trim(txtSeqskCd_To.Text) <> "" Then            '請求書コード(至)
                tmpSb.AppendLine(" M32.TOKSK_CD <= '" & Replace(txtSeqskCd_To.Text, "'", "''") & "' AND ")
            End If
            If Trim(txtTokskBnr.Text) <> "" Then               '得意先分類コード
                tmpSb.AppendLine(" M32.TOKSK_BNR_CD = '" & Replace(txtTokskBnr.Text, "'", "''") & "' AND ")
            End If
            ' Index 0 of the business combo means no filter. The value used is the selected item's
            ' Tag, not its text.
            If cboJigyou.SelectedIndex > 0 Then
                tmpSb.AppendLine(" M32.JIGYOU_CD = '" & Trim(cboJigyou.SelectedItem.Tag) & "' AND ")
            End If
            If Trim(txtTanCd.Text) <> "" Then                  '営業担当者
                tmpSb.AppendLine(" M32.EIG_TNT_CD = '" & Replace(txtTanCd.Text, "'", "''") & "' AND ")
            End If
            ' A blank selected text means no filter. A combo with no selected item throws here,
            ' and the Catch turns that into -255.
            If cboNyukinGrpKbn.SelectedItem.Text.Trim <> "" Then                      '入金グループ区分
                tmpSb.AppendLine(" M32.NYUKIN_GRP_KBN = '" & Trim(cboNyukinGrpKbn.SelectedItem.Text) & "' AND ")
            End If
            If Trim(txtTokskKbn1.Text) <> "" Then              '得意先区分1
                tmpSb.AppendLine(" M32.TOKSK_KBN1 = '" & Replace(txtTokskKbn1.Text, "'", "''") & "' AND ")
            End If
            If Trim(txtTokskKbn2.Text) <> "" Then              '得意先区分2
                tmpSb.AppendLine(" M32.TOKSK_KBN2 = '" & Replace(txtTokskKbn2.Text, "'", "''") & "' AND ")
            End If
            If Trim(txtTokskKbn3.Text) <> "" Then              '得意先区分3
                tmpSb.AppendLine(" M32.TOKSK_KBN3 = '" & Replace(txtTokskKbn3.Text, "'", "''") & "' AND ")
            End If
            If Trim(txtTokskKbn4.Text) <> "" Then              '得意先区分4
                tmpSb.AppendLine(" M32.TOKSK_KBN4 = '" & Replace(txtTokskKbn4.Text, "'", "''") & "' AND ")
            End If
            If Trim(txtTokskKbn5.Text) <> "" Then              '得意先区分5
                tmpSb.AppendLine(" M32.TOKSK_KBN5 = '" & Replace(txtTokskKbn5.Text, "'", "''") & "' AND ")
            End If
            ' When the collection-only box is checked, confirmation state is not filtered.
            ' Otherwise the unconfirmed option keeps confirmation dates before the entered closing
            ' date, and any other choice keeps those on or after it. This string comparison orders
            ' correctly only because both sides use the same fixed-width date form.
            If Not chkKaisyuOnly.Checked Then
                '「未確定」or「確定済」の場合に追加
                If radMikakutei.Checked = True Then
                    tmpSb.AppendLine(" M32.SEIQ_KAKUTEI_YMD < '" & Com06.Com06_DDto99(txtSimeYmd.Text) & "' AND ")
                Else
                    tmpSb.AppendLine(" M32.SEIQ_KAKUTEI_YMD >= '" & Com06.Com06_DDto99(txtSimeYmd.Text) & "' AND ")
                End If
            End If

            tmpSb.AppendLine(" M32.KAISYA_CD = '" & gstrKaiCd & "' ")

            '出力
            PO_Sql = tmpSb.ToString
            Ret = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
            & vbCrLf _
            & vbCrLf _
            & st.GetMethod.ReflectedType.ToString _
            & vbCrLf _
            & st.GetMethod.Name

        End Try

        Return Ret

    End Function

    Private Function MakeSqlReadTuki_from_Denpyo(ByRef PO_Sql As String, ByRef PO_ErrMsg As String) As Integer
        '********************************************************************************
        '* [機能]     ②：SQL文（請求情報）を作成する
        '* [引数]     ByRef PO_Sql         :SQL文
        '*            ByRef PO_ErrMsg      :エラーメッセージ
        '* [戻り値]   0   : 正常
        '*            -255 : 異常
        '********************************************************************************
        '---ローカル変数
        Dim Ret As Integer = -255     '戻り値
        Dim tmpSb As New System.Text.StringBuilder

        Try
            PO_Sql = ""
            PO_ErrMsg = ""
            tmpSb.Length = 0

            ' Selects billing codes from slip headers. The slips must be on credit terms, already
            ' posted (Sumi), monthly closing, and carry exactly the entered closing date. The
            ' customer filters are applied through the joined M32 row of the slip's customer.
            tmpSb.AppendLine("SELECT ")
            tmpSb.AppendLine(" D11.KAISYA_CD, D11.SEQSK_CD ")
            tmpSb.AppendLine("FROM ")
            tmpSb.AppendLine(" D11_URI_HD AS D11 ")
            tmpSb.AppendLine(" INNER JOIN M32_TOKSK AS M32 ON ")
            tmpSb.AppendLine("   M32.TOKSK_CD = D11.TOKSK_CD AND ")
            tmpSb.AppendLine("   M32.KAISYA_CD = '" & gstrKaiCd & "' ")

            tmpSb.AppendLine("WHERE ")
            tmpSb.AppendLine(" D11.GENKAKE_FL = " & FKDef.genmGenKakeFl.Kake & " AND ")
            tmpSb.AppendLine(" D11.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND ")
            tmpSb.AppendLine(" D11.SIME_YMD = '" & Com06.Com06_DDto99(txtSimeYmd.Text) & "' AND ")
            tmpSb.AppendLine(" D11.SIME_TYPE = " & FKDef.genmSimeType.Tuki & " AND ")

            '入力された条件をwhere句に追記
            If Trim(txtSeqskCd_Fr.Text) <> "" Then            '請求書コード(自)
                tmpSb.AppendLine(" D11.SEQSK_CD >= '" & Replace(txtSeqskCd_Fr.Text, "'", "''") & "' AND ")
            End If
            If Trim(txtSeqskCd_To.Text) <> "" Then            '請求書コード(至)
                tmpSb.AppendLine(" D11.SEQSK_CD <= '" & Replace(txtSeqskCd_To.Text, "'", "''") & "' AND ")
            End If
            If Trim(txtTokskBnr.Text) <> "" Then               '得意先分類コード
                tmpSb.AppendLine(" M32.TOKSK_BNR_CD = '" & Replace(txtTokskBnr.Text, "'", "''") & "' AND ")
            End If
            If cboJigyou.SelectedIndex > 0 Then
                tmpSb.AppendLine(" M32.JIGYOU_CD = '" & Trim(cboJigyou.SelectedItem.Tag) & "' AND ")
            End If
            If Trim(txtTanCd.Text) <> "" Then                  '営業担当者
                tmpSb.AppendLine(" M32.EIG_TNT_CD = '" & Replace(txtTanCd.Text, "'", "''") & "' AND ")
            End If

            ' These are the same screen filters as in the master query, so both halves of the
            ' UNION ALL describe the same set of customers.
            If cboNyukinGrpKbn.SelectedItem.Text.Trim <> "" Then                      '入金グループ区分
                tmpSb.AppendLine(" M32.NYUKIN_GRP_KBN = '" & Trim(cboNyukinGrpKbn.SelectedItem.Text) & "' AND ")
            End If
            If Trim(txtTokskKbn1.Text) <> "" Then              '得意先区分1
                tmpSb.AppendLine(" M32.TOKSK_KBN1 = '" & Replace(txtTokskKbn1.Text, "'", "''") & "' AND ")
            End If
            If Trim(txtTokskKbn2.Text) <> "" Then              '得意先区分2
                tmpSb.AppendLine(" M32.TOKSK_KBN2 = '" & Replace(txtTokskKbn2.Text, "'", "''") & "' AND ")
            End If
            If Trim(txtTokskKbn3.Text) <> "" Then              '得意先区分3
                tmpSb.AppendLine(" M32.TOKSK_KBN3 = '" & Replace(txtTokskKbn3.Text, "'", "''") & "' AND ")
            End If
            If Trim(txtTokskKbn4.Text) <> "" Then              '得意先区分4
                tmpSb.AppendLine(" M32.TOKSK_KBN4 = '" & Replace(txtTokskKbn4.Text, "'", "''") & "' AND ")
            End If
            If Trim(txtTokskKbn5.Text) <> "" Then              '得意先区分5
                tmpSb.AppendLine(" M32.TOKSK_KBN5 = '" & Replace(txtTokskKbn5.Text, "'", "''") & "' AND ")
            End If

            If Not chkKaisyuOnly.Checked Then
                '「未確定」or「確定済」の場合に追加
                If radMikakutei.Checked = True Then
                    tmpSb.AppendLine(" M32.SEIQ_KAKUTEI_YMD < '" & Com06.Com06_DDto99(txtSimeYmd.Text) & "' AND ")
                Else
                    tmpSb.AppendLine(" M32.SEIQ_KAKUTEI_YMD >= '" & Com06.Com06_DDto99(txtSimeYmd.Text) & "' AND ")
                End If
            End If

            ' Only slips whose KESSAN_SETL_YMD is an empty string are counted.
            tmpSb.AppendLine(" D11.KESSAN_SETL_YMD = '' AND ")

            '上記以外の条件はwhere句に記載
            tmpSb.AppendLine(" D11.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' Grouping returns each billing code once, however many slips it has.
            tmpSb.AppendLine("GROUP BY ")
            tmpSb.AppendLine(" D11.KAISYA_CD, D11.SEQSK_CD ")

            '出力
            PO_Sql = tmpSb.ToString
            Ret = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
            & vbCrLf _
            & vbCrLf _
            & st.GetMethod.ReflectedType.ToString _
            & vbCrLf _
            & st.GetMethod.Name

        End Try

        Return Ret

    End Function

    ''' <summary>
    ''' Sets the spread's row count to m_Result.Count before filling, so rows left over from an
    ''' earlier, longer result are removed. An empty m_Result leaves an empty spread.
    ''' </summary>
    Private Function SpdDataSetting(ByRef PO_ErrMsg As String) As Integer
        '********************************************************************************
        '* [機能]     スプレッドへデータを表示する
        '* [引数]     ByRef PO_ErrMsg   :エラーメッセージ
        '* [戻り値]   0   : 正常
        '*            -255 : 異常
        '********************************************************************************
        '---ローカル変数
        Dim Ret As Integer = -255     '戻り値

        Try
            PO_ErrMsg = ""

            ''''スプレッド行セット''''
            spd1_Main.RowCount = m_Result.Count

            For Index As Integer = 0 To m_Result.Count - 1

                '請求書コード
                SpdComm.SetCellValue_String(spd1_Main, Index, 0, m_Result(Index).SEQSK_CD, False)
                '請求書名称1
                SpdComm.SetCellValue_String(spd1_Main, Index, 1, m_Result(Index).SEQSK_NM1, False)
                '請求書名称2
                SpdComm.SetCellValue_String(spd1_Main, Index, 2, m_Result(Index).SEQSK_NM2, False)
                '締日
                SpdComm.SetCellValue_String(spd1_Main, Index, 3, Com06.Com06_DayFmt(Com06.Com06_99toDD(m_Result(Index).SEIQ_SIM_YMD)), False)
                ' The row turns OrangeRed when the entered closing date is on or before the
                ' customer's stored billing closing date. For example, if the stored date is the
                ' same as the one entered, the row is highlighted. Otherwise it is reset to black,
                ' since the rows are reused between loads.
                If Com06.Com06_DDto99(txtSimeYmd.Text) <= Com06.Com06_DDto99(m_Result(Index).SEIQ_SIM_YMD) Then
                    spd1_Main.Rows(Index).ForeColor = Color.OrangeRed
                Else
                    spd1_Main.Rows(Index).ForeColor = Color.Black
                End If
                '締め時刻
                SpdComm.SetCellValue_String(spd1_Main, Index, 4, m_Result(Index).SIME_TIME, False)
                '締後変更
                If m_Result(Index).SIME_GO_HENKO_FL = 1 Then
                    SpdComm.SetCellValue_String(spd1_Main, Index, 5, "あり", False)
                Else
                    SpdComm.SetCellValue_String(spd1_Main, Index, 5, "なし", False)
                End If
                '入金グループ区分
                SpdComm.SetCellValue_String(spd1_Main, Index, 6, m_Result(Index).NYUKIN_GRP_KBN, False)
            Next

            Ret = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
            & vbCrLf _
            & vbCrLf _
            & st.GetMethod.ReflectedType.ToString _
            & vbCrLf _
            & st.GetMethod.Name

        End Try

        Return Ret

    End Function

    ''' <summary>
    ''' Opens the reference dialog for the single selected row. With no valid selection it does
    ''' nothing, and any exception is shown in a message box titled with the screen name.
    ''' </summary>
    Private Sub ShowSankou()
        '===============================================================================
        '機能：参照ボタンを押された時の処理
        '===============================================================================

        Dim MSG As String = ""

        Dim i As Integer

        Dim objFrm As FRM_LU10_002 = Nothing

        Try

            '参照可能なら参照情報を作り上げる
            If (GetSankouBtnEnabled(i) = True) Then

                ' The shared reference info is filled before FRM_LU10_002 is created, so it is
                ' already in place when that form is constructed.
                With g_SansyoInfo
                    .SEQSK_CD = m_Result(i).SEQSK_CD
                    .SEQSK_RM = m_Result(i).SEQSK_RM
                    .KON_SIME_YMD = txtSimeYmd.Text
                    .ST_SEZN_YMD = m_Result(i).ST_SEZN_YMD
                    .ST_SEZN_KIN = m_Result(i).ST_SEZN_KIN
                End With

            Else

                Exit Sub

            End If

            objFrm = New FRM_LU10_002
            ' If the newly built form already reports Abort, the dialog is not shown. The Finally
            ' block still disposes it.
            If objFrm.DialogResult = DialogResult.Abort Then
                Exit Sub
            End If

            objFrm.ShowDialog(Me)

            ' The form is disposed and cleared here, so the Finally block does not dispose it a
            ' second time. The Finally covers the paths that exit early or throw.
            objFrm.Dispose()

            objFrm = Nothing

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            MSG = ex.Message _
            & vbCrLf _
            & vbCrLf _
            & st.GetMethod.ReflectedType.ToString _
            & vbCrLf _
            & st.GetMethod.Name

        Finally

            If objFrm IsNot Nothing Then
                Try
                    objFrm.Dispose()
                    objFrm = Nothing
                Catch ex As Exception
                End Try
            End If

            If Not MSG = "" Then
                MessageBox.Show(MSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Exit Sub

    End Sub

    ''' <summary>
    ''' Selection in spd1_Main also decides whether the reference button applies. Selecting all rows
    ''' on a spread with more than one row makes GetSankouBtnEnabled return False.
    ''' </summary>
    Private Sub SelectRowsAllOrNone(ByVal PI_Select As Boolean)
        '****************************************************************************
        ' 機能：スプレッド・行選択をする
        ' 引数：PI_Select ⇒ True  ：全選択 , False:選択クリア
        '****************************************************************************

        'エラー時メッセージ
        Dim Msg As String = ""

        Try

            With spd1_Main

                ' The selection is cleared first, so selecting all leaves exactly one range. That
                ' range starts at cell 0,0 and spans every row and column.
                If PI_Select Then
                    '全行選択
                    .Models.Selection.ClearSelection()

                    ' An empty spread gets no range added, so selecting all with zero rows simply
                    ' leaves nothing selected.
                    If .RowCount > 0 Then
                        .Models.Selection.AddSelection(0, 0, .RowCount, .ColumnCount)
                    End If

                Else
                    .Models.Selection.ClearSelection()

                End If

            End With

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            Msg = ex.Message _
            & vbCrLf _
            & vbCrLf _
            & st.GetMethod.ReflectedType.ToString _
            & vbCrLf _
            & st.GetMethod.Name

        Finally

            If Not Msg = "" Then
                MessageBox.Show(Msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Exit Sub

    End Sub

    ''' <summary>
    ''' Returns True only for one selection range that is exactly one row tall, and passes back that
    ''' range's starting row. Any other case, or an exception, returns False with the output row
    ''' left at 0.
    ''' </summary>
    Private Function GetSankouBtnEnabled(ByRef PO_TargetRow As Integer) As Boolean
        '===============================================================================
        '機能：参照ボタンが有効かどうかを返す
        '引数：PO_TargetRow ⇒ 選択されている行（有効な場合のみ設定）
        '戻値：True ⇒ 有効
        '===============================================================================

        '戻り値セット
        GetSankouBtnEnabled = False

        'エラー時メッセージ
        Dim Msg As String = ""

        Try
            ' The output row is reset first, so callers see 0 whenever the result is False.
            PO_TargetRow = 0

            If spd1_Main.SelectionCount = 1 Then
                '1行選択のみ有効

                Dim cr() As FarPoint.Win.Spread.Model.CellRange = Nothing

                cr = spd1_Main.GetSelections

                ' A range covering several rows counts as one selection, so its height is checked
                ' as well. For example, a select-all over three rows gives one range with RowCount
                ' 3, and the result is False. With a single row in the spread, select-all gives
                ' RowCount 1, so the result is True with row 0.
                If cr(0).RowCount = 1 Then

                    PO_TargetRow = cr(0).Row
                    Return True
                End If

            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ' The error is shown in a message box here, not returned. The function then ends with
            ' its preset False.
            Msg = ex.Message _
            & vbCrLf _
            & vbCrLf _
            & st.GetMethod.ReflectedType.ToString _
            & vbCrLf _
            & st.GetMethod.Name

        Finally

            If Not Msg = "" Then
                MessageBox.Show(Msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function

End Class
