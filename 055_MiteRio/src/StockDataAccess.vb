' Reads and writes opening-stock data. ReadZaikoData pairs each stock-managed product with each
' warehouse of the current company and attaches any stored opening quantity, filtered by the
' shared m_Joken conditions. Write_R31_SOUKO_HIN replaces those quantities in one transaction. The
' Read_M52_HIN, Read_M52_HIN_Imp and Read_M50_SOUKO functions load plain code lists. Each function
' returns 0 on success and -255 on failure with text in PO_ErrMsg, and ReadZaikoData also returns
' 15 when nothing matches. All SQL is built as text with the company code gstrKaiCd.
Option Explicit On

Module StockDataAccess
    '------------------------------------------------------------------------------------------
    'Public Structure定義
    Public Structure Joken
        Dim SoukoCd As String               '倉庫コード
        Dim HinCd As String                 '商品コード
        Dim HinBnrCd1 As String             '商品分類コード１
        Dim HinBnrCd2 As String             '商品分類コード２
        Dim Jogai_Zero As Boolean           '0を除く場合True
        Dim SiyoKbn As MstDef.defFindSiyoKbn '商品用済区分
        ''' <summary>
        ''' Call this before use: a new Joken has Jogai_Zero False and SiyoKbn at its zero value.
        ''' Its Nothing strings compare equal to "" in VB, so these defaults narrow the search to
        ''' products in use with a nonzero stored quantity.
        ''' </summary>
        Public Sub Initialize()
            SoukoCd = ""
            HinCd = ""
            HinBnrCd1 = ""
            HinBnrCd2 = ""
            Jogai_Zero = True
            SiyoKbn = MstDef.defFindSiyoKbn.SiyoOn
        End Sub
    End Structure

    ''' <summary>
    ''' 在庫登録データの読み込み
    ''' </summary>
    Public Function ReadZaikoData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        ' Builds one SELECT from the product master outward and fills PO_ds through
        ' gcnnMain.ExecuteAdapter with no table name. Fixed conditions come first, then the
        ' optional ones from m_Joken, and the company condition closes the WHERE clause. Rows are
        ' ordered by product code. Exceptions are caught and reported as -255 with the exception
        ' message and method name.
        Dim strSQL As New System.Text.StringBuilder

        With m_Joken

            Try
                PO_ErrMsg = ""
                strSQL.Length = 0

                strSQL.AppendLine("SELECT ")
                strSQL.AppendLine(" IsNull(M50.SOUKO_CD, '') AS SOUKO_CD, ")
                strSQL.AppendLine(" IsNull(M50.SOUKO_NM, '') AS SOUKO_NM, ")
                strSQL.AppendLine(" M52.HIN_CD, ")
                strSQL.AppendLine(" M52.HIN_NM, ")
                strSQL.AppendLine(" IsNull(M51.HIN_BNR_NM, '') AS HIN_BNR_NM, ")
                strSQL.AppendLine(" IsNull(R31.SUR, 0) AS SUR ")

                strSQL.AppendLine("FROM ")
                strSQL.AppendLine(" M52_HIN AS M52 ")

                strSQL.AppendLine(" LEFT JOIN M51_HIN_BNR AS M51 ON ")
                strSQL.AppendLine(" M51.HIN_BNR_KBN = '1' AND ")
                strSQL.AppendLine(" M51.HIN_BNR_CD = M52.HIN_BNR_CD1 AND ")
                strSQL.AppendLine(" M51.KAISYA_CD = '" & gstrKaiCd & "' ")

                ' The warehouse join has no condition tied to the product, so each product row is
                ' repeated once per warehouse of the company; for example, 3 products and 2
                ' warehouses give 6 rows.
                strSQL.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON ")
                strSQL.AppendLine(" M50.KAISYA_CD = '" & gstrKaiCd & "' ")

                ' Only the opening-stock row is picked up: DEN_BNR_CD '' and DATA_NO 0 are exactly
                ' the values Write_R31_SOUKO_HIN inserts.
                strSQL.AppendLine(" LEFT JOIN R31_SOUKO_HIN AS R31 ON ")
                strSQL.AppendLine(" R31.DEN_BNR_CD = '' AND ")
                strSQL.AppendLine(" R31.DATA_NO = 0 AND ")
                strSQL.AppendLine(" R31.HIN_CD = M52.HIN_CD AND ")
                strSQL.AppendLine(" R31.SOUKO_CD = M50.SOUKO_CD AND ")
                strSQL.AppendLine(" R31.KAISYA_CD = '" & gstrKaiCd & "' ")

                strSQL.AppendLine("WHERE ")
                ' With no optional filters, Jogai_Zero False and a usage filter other than SiyoOn,
                ' the clause reduces to ZAIKO_YOUHI = Need AND TANPIN_FL = 0 AND the company code.
                strSQL.AppendLine(" M52.ZAIKO_YOUHI = " & FKDef.genmZaikoYouhi.Need & " AND ")
                strSQL.AppendLine(" M52.TANPIN_FL = " & 0 & " AND ")

                If .SiyoKbn = MstDef.defFindSiyoKbn.SiyoOn Then
                    strSQL.AppendLine(" M52.SIYO_KBN = " & CInt(.SiyoKbn) & " AND ")
                End If
                ' A missing R31 row gives a NULL SUR, which fails <> 0, so this option also drops
                ' product and warehouse pairs that have no stored opening stock.
                If .Jogai_Zero Then
                    strSQL.AppendLine(" R31.SUR <> 0 AND ")
                End If
                ' Quotes are doubled before embedding, for example A'1 becomes 'A''1'.
                If .SoukoCd <> "" Then
                    strSQL.AppendLine(" M50.SOUKO_CD = '" & Replace(.SoukoCd, "'", "''") & "' AND ")
                End If
                If .HinCd <> "" Then
                    strSQL.AppendLine(" M52.HIN_CD = '" & Replace(.HinCd, "'", "''") & "' AND ")
                End If
                If .HinBnrCd1 <> "" Then
                    strSQL.AppendLine(" M52.HIN_BNR_CD1 = '" & Replace(.HinBnrCd1, "'", "''") & "' AND ")
                End If
                If .HinBnrCd2 <> "" Then
                    strSQL.AppendLine(" M52.HIN_BNR_CD2 = '" & Replace(.HinBnrCd2, "'", "''") & "' AND ")
                End If
                ' Every optional condition ends in AND, so this condition must stay last to close
                ' the clause.
                strSQL.AppendLine(" M52.KAISYA_CD = '" & gstrKaiCd & "' ")
                strSQL.AppendLine(" ORDER BY M52.HIN_CD ASC")

                If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "") < 0 Then
                    PO_ErrMsg = "在庫登録データの読み込みに失敗しました"
                    Return -255
                End If

                ' The newest table in PO_ds holds this query's rows; zero rows returns 15 instead
                ' of 0.
                If PO_ds.Tables(PO_ds.Tables.Count - 1).Rows.Count = 0 Then
                    Return 15 'p18M	該当データがありません。
                End If

            Catch ex As Exception
                Dim st As New System.Diagnostics.StackTrace()
                PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & st.GetFrame(0).GetMethod.Name
                Return -255
            End Try
        End With

        Return 0
    End Function

    ''' <summary>
    ''' 「確定」ボタンを押下時の処理(DB更新)
    ''' </summary>
    ''' <param name="PI_dtNew">登録するデータ</param>
    ''' <param name="PO_ErrMsg">エラー発生時のエラー内容を返す</param>
    ''' <returns>復帰情報</returns>
    Public Function Write_R31_SOUKO_HIN(ByRef PI_dtNew As DataTable, ByRef PO_ErrMsg As String) As Integer

        ' Saves edited quantities. Each row of PI_dtNew needs HIN_CD, SOUKO_CD and SUR. For each
        ' row the existing opening-stock record is deleted, and a new one is inserted only when
        ' SUR is nonzero. The whole batch shares one transaction, so the first failure rolls back
        ' every earlier row and returns -255 with the warehouse and product codes in the message.
        Dim strSQL As New System.Text.StringBuilder
        Dim Err As Com01Def.Com01Err
        Dim blnTrans As Boolean = False     'トランザクション
        Dim intRec As Integer

        Try
            PO_ErrMsg = ""

            'トランザクションの開始
            Err = gcnnMain.BeginTrans
            If Err <> Com01Def.Com01Err.SuccessRet Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            blnTrans = True

            For intI As Integer = 0 To PI_dtNew.Rows.Count - 1
                Dim datarowNew As DataRow = PI_dtNew.Rows(intI)
                Dim strHinCd As String = CStr(datarowNew.Item("HIN_CD")).Trim()

                ' The builder is reused, so it is cleared for each row and again before the
                ' INSERT.
                strSQL.Length = 0

                '商品倉庫累計マスタを削除
                strSQL.AppendLine("DELETE FROM R31_SOUKO_HIN ")
                strSQL.AppendLine("WHERE ")
                strSQL.AppendLine(" HIN_SYU_BNR = " & FKDef.genmHinSyuBnr.SystemUse_KaisiZai & " AND ")
                strSQL.AppendLine(" HIN_CD = '" & Replace(strHinCd, "'", "''") & "' AND ")
                strSQL.AppendLine(" SOUKO_CD = '" & Replace(CStr(datarowNew.Item("SOUKO_CD")), "'", "''") & "' AND ")
                strSQL.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")
                ' The delete is keyed by the opening-stock HIN_SYU_BNR value, so other stock
                ' history for the same product and warehouse is not touched. A lock error gets its
                ' own message.
                Err = gcnnMain.RunSql(strSQL.ToString, intRec)
                If Err < 0 Then
                    If Com01Def.Com01Err.LockErr = Err Then
                        PO_ErrMsg = "他処理で処理中のため、既存在庫登録データの削除に失敗しました。"
                        PO_ErrMsg = PO_ErrMsg & "（倉庫商品累計　倉庫コード[" & CStr(datarowNew.Item("SOUKO_CD")) & "]　商品コード[" & strHinCd & "]）"
                    Else
                        PO_ErrMsg = "既存在庫登録データの削除に失敗しました。"
                        PO_ErrMsg = PO_ErrMsg & "（倉庫商品累計　倉庫コード[" & CStr(datarowNew.Item("SOUKO_CD")) & "]　商品コード[" & strHinCd & "]）"
                    End If
                    ' Exit Try skips the commit; Finally rolls back because blnTrans is still
                    ' True, and the function falls through to Return -255.
                    Exit Try
                End If

                ' A quantity of 0 leaves the product and warehouse with no opening-stock record,
                ' which ReadZaikoData later shows as 0 through IsNull.
                If CDec(datarowNew.Item("SUR")) <> 0 Then

                    strSQL.Length = 0
                    strSQL.AppendLine("INSERT INTO R31_SOUKO_HIN (")
                    strSQL.AppendLine(" KAISYA_CD, ")
                    strSQL.AppendLine(" SOUKO_CD, ")
                    strSQL.AppendLine(" HIN_CD, ")
                    strSQL.AppendLine(" DEN_YMD, ")
                    strSQL.AppendLine(" INOUT_YMD, ")
                    strSQL.AppendLine(" DEN_BNR_CD, ")
                    strSQL.AppendLine(" DATA_NO, ")
                    strSQL.AppendLine(" MEI_SEQ, ")
                    strSQL.AppendLine(" KANRI_NO, ")
                    strSQL.AppendLine(" DENKU_CD, ")
                    strSQL.AppendLine(" HIN_SYU_BNR, ")
                    strSQL.AppendLine(" SUR, ")
                    strSQL.AppendLine(" TRK_YMD, ")
                    strSQL.AppendLine(" MNT_YMD, ")
                    strSQL.AppendLine(" INPMAN, ")
                    strSQL.AppendLine(" CNTER ")
                    strSQL.AppendLine(") VALUES (")

                    strSQL.AppendLine(" '" & gstrKaiCd & "', ")
                    strSQL.AppendLine(" '" & Replace(CStr(datarowNew.Item("SOUKO_CD")), "'", "''") & "' , ")
                    strSQL.AppendLine(" '" & Replace(strHinCd, "'", "''") & "' , ")
                    ' The slip date and the in/out date are both set to the stock start date
                    ' gunyZAIKO_KAISI_YMD.
                    strSQL.AppendLine(" '" & gunyZAIKO_KAISI_YMD & "' , ")
                    strSQL.AppendLine(" '" & gunyZAIKO_KAISI_YMD & "' , ")
                    strSQL.AppendLine(" '', ")
                    strSQL.AppendLine(" 0, ")
                    strSQL.AppendLine(" 0, ")
                    strSQL.AppendLine(" '', ")
                    strSQL.AppendLine(" '', ")
                    strSQL.AppendLine(" " & FKDef.genmHinSyuBnr.SystemUse_KaisiZai & ", ")
                    strSQL.AppendLine(" " & CDec(datarowNew.Item("SUR")) & ", ")
                    strSQL.AppendLine(" '" & gcnnMain.GetSvrTime(False) & "' , ")
                    strSQL.AppendLine(" '" & gcnnMain.GetSvrTime(False) & "' , ")
                    strSQL.AppendLine(" '" & gstrInpMan & "' , ")
                    strSQL.AppendLine(" 0 ")
                    strSQL.AppendLine(")")

                    Err = gcnnMain.RunSql(strSQL.ToString, 0)
                    If Err < 0 Then
                        ' A primary-key clash means another terminal inserted the same record
                        ' after this row's delete.
                        If Com01Def.Com01Err.PrKeyErr = Err Then
                            PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                            PO_ErrMsg = PO_ErrMsg & "（倉庫商品累計　倉庫コード[" & CStr(datarowNew.Item("SOUKO_CD")) & "]　商品コード[" & strHinCd & "]）"
                        ElseIf Com01Def.Com01Err.LockErr = Err Then
                            PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                            PO_ErrMsg = PO_ErrMsg & "（倉庫商品累計　倉庫コード[" & CStr(datarowNew.Item("SOUKO_CD")) & "]　商品コード[" & strHinCd & "]）"
                        Else
                            PO_ErrMsg = "在庫登録データの追加に失敗しました。"
                            PO_ErrMsg = PO_ErrMsg & "（倉庫商品累計　倉庫コード[" & CStr(datarowNew.Item("SOUKO_CD")) & "]　商品コード[" & strHinCd & "]）"
                        End If
                        Exit Try
                    End If

                End If

            Next

            ' Clearing blnTrans after the commit stops Finally from rolling back a committed
            ' transaction.
            gcnnMain.Commit()
            blnTrans = False

            Return 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & st.GetFrame(0).GetMethod.Name

        Finally
            ' Reached on every exit path; rolls back only while a transaction begun here is still
            ' open.
            If blnTrans Then
                'Commit成功後、Rollback失敗後の再処理を考慮しＩＦを切り分け
                gcnnMain.RollBack()
                blnTrans = False
            End If
        End Try

        Return -255
    End Function

    ''' <summary>
    ''' Loads codes of stock-managed products with TANPIN_FL 0 for the company into table M52_HIN.
    ''' These are the same fixed conditions ReadZaikoData uses, without the optional filters.
    ''' </summary>
    Public Function Read_M52_HIN(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""
            strSQL.Length = 0

            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" M52.HIN_CD ")

            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" M52_HIN AS M52 ")

            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" M52.ZAIKO_YOUHI = " & FKDef.genmZaikoYouhi.Need & " AND ")
            strSQL.AppendLine(" M52.TANPIN_FL = " & 0 & " AND ")
            strSQL.AppendLine(" M52.KAISYA_CD = '" & gstrKaiCd & "' ")

            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "M52_HIN") < 0 Then
                PO_ErrMsg = "商品マスタの読み込みに失敗しました"
                Return -255
            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & st.GetFrame(0).GetMethod.Name
            Return -255
        End Try

        Return 0
    End Function

    ''' <summary>
    ''' Loads every product of the company unfiltered, with ZAIKO_YOUHI and TANPIN_FL returned, so
    ''' the caller can tell apart an unknown code and a product that is not eligible.
    ''' </summary>
    Public Function Read_M52_HIN_Imp(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""
            strSQL.Length = 0

            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" M52.HIN_CD, ")
            strSQL.AppendLine(" M52.ZAIKO_YOUHI, ")
            strSQL.AppendLine(" M52.TANPIN_FL ")

            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" M52_HIN AS M52 ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" M52.KAISYA_CD = '" & gstrKaiCd & "' ")

            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "M52_HIN") < 0 Then
                PO_ErrMsg = "商品マスタの読み込みに失敗しました"
                Return -255
            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & st.GetFrame(0).GetMethod.Name
            Return -255
        End Try

        Return 0
    End Function

    ''' <summary>
    ''' Adds the company's warehouse codes to PO_ds; returns 0, or -255 with a message on failure or
    ''' an exception.
    ''' </summary>
    Public Function Read_M50_SOUKO(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""
            strSQL.Length = 0

            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" M50.SOUKO_CD ")

            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" M50_SOUKO AS M50 ")

            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" M50.KAISYA_CD = '" & gstrKaiCd & "' ")

            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "M52_HIN") < 0 Then
                PO_ErrMsg = "商品マスタの読み込みに失敗しました"
                Return -255
            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & st.GetFrame(0).GetMethod.Name
            Return -255
        End Try

        Return 0
    End Function

End Module
