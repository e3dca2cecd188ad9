' Removes year-end slips of one kind per call, in two steps. First, selection queries write the
' numbers of the target slips into the work table WC30_DEL_DENPYO, each row tagged with a per-kind
' code and the company code gstrKaiCd. Then one DELETE per table removes the rows that join to
' those work rows. DelDenpyo sends a kind name to one Del*Data method, and DelDenpyo_WK empties
' the work table; nothing in between clears it, so the sales path can read rows the order path
' wrote, plus the WC30_KENSYU rows that only MakeWKJyuKensyuData fills. Each method returns -255
' with PO_ErrMsg set unless it reaches its success assignment.
Option Strict On
Option Explicit On

Imports System.Text

Module MDL_C30_003

    '************************************************
    '* ﾀｲﾄﾙ      :　残高一律ｸﾘｱ処理ﾓｼﾞｭｰﾙ
    '************************************************

#Region "モジュール変数定義"

    Private m_dsDenpyo As DataSet 'データセット

#End Region

    '2017.07.14   強制伝票削除(改良)
#Region "グローバルデータテーブルクラス定義"
    ''' <summary>
    ''' At the start of the matching Del*Data method, each of these is replaced with a new instance
    ''' built on gcnnMain. m_clsNyk is the one used afterwards, when DelNykData drives it slip by
    ''' slip.
    ''' </summary>
    Private m_clsMit As CLS_D01_Mit
    Private m_clsJyu As CLS_D06_Jyu
    Private m_clsUri As CLS_D11_Uri
    Private m_clsHtu As CLS_D21_Htu
    Private m_clsSir As CLS_D31_Sir
    Private m_clsNsk As CLS_D41_Nsk
    Private m_clsNyk As CLS_D71_Nyk
    Private m_clsSha As CLS_D81_Sha

#End Region

    ''********************************************************************************
    ''*  処理概要   :  全更新ワーク削除処理
    ''*  引数　　　 :  <I/O>String : エラーメッセージ
    ''*  戻り値　　 :  = 0：OK、-255：NG
    ''********************************************************************************
    '
    Public Function DelDenpyo_WK(ByRef PO_ErrMsg As String) As Integer
        ' Starts at the failure value, so any Exit Try leaves -255. Only the last statement of the
        ' Try turns the result into C_OK, and every method below follows the same pattern.
        DelDenpyo_WK = -255
        Dim strSQL As New StringBuilder

        Try
            PO_ErrMsg = ""

            strSQL.Length = 0
            ' There is no KAISYA_CD filter, so work rows of every company are removed, not just
            ' those of gstrKaiCd. Call this before a new series of DelDenpyo calls; otherwise
            ' leftover numbers would still steer the join-based deletes.
            strSQL.AppendLine("DELETE FROM WC30_DEL_DENPYO ")
            If gcnnMain.RunSql(strSQL.ToString) <> 0 Then
                PO_ErrMsg = "ワークテールの削除に失敗しました"
                Exit Try
            End If

            DelDenpyo_WK = C_OK

        Catch ex As Exception
            ' GetFrame(0) of a newly created StackTrace is the frame of the method running this
            ' Catch. The message therefore ends with this module's type and this method's name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        End Try

    End Function
    '

    ''********************************************************************************
    ''*  処理概要   :  強制伝票削除処理(年度末処理内で使用)
    ''*  引数　　　 :  <I  >String : 全伝票削除対象伝票種類
    ''*             :  <I/O>String : エラーメッセージ
    ''*  戻り値　　 :  = 0：OK、-255：NG
    ''********************************************************************************
    '
    Public Function DelDenpyo(ByVal PI_DelDenpyo As String, ByRef PO_ErrMsg As String) As Integer
        DelDenpyo = -255
        Dim strSQL As New StringBuilder
        Try
            PO_ErrMsg = ""

            ' Sets the shared Com01Def.C_sqlTimeout to 30 * 60 = 1800 before the long deletes. The
            ' value stays in place after this method returns.
            Com01Def.C_sqlTimeout = 30 * 60

            ' Matches the kind name exactly. A name outside the eight cases matches nothing,
            ' deletes nothing and still returns C_OK. A failing Del*Data ends the call with its
            ' own message already in PO_ErrMsg.
            Select Case PI_DelDenpyo
                Case "見積"
                    If DelMitData(PO_ErrMsg) <> C_OK Then Exit Try
                Case "受注"
                    If DelJyuData(PO_ErrMsg) <> C_OK Then Exit Try
                Case "売上"
                    If DelUriData(PO_ErrMsg) <> C_OK Then Exit Try
                Case "入金"
                    If DelNykData(PO_ErrMsg) <> C_OK Then Exit Try
                Case "発注"
                    If DelHtuData(PO_ErrMsg) <> C_OK Then Exit Try
                Case "仕入"
                    If DelSirData(PO_ErrMsg) <> C_OK Then Exit Try
                Case "支払"
                    If DelShaData(PO_ErrMsg) <> C_OK Then Exit Try
                Case "入出庫"
                    If DelNskData(PO_ErrMsg) <> C_OK Then Exit Try
            End Select

            DelDenpyo = C_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        End Try

    End Function
    '

    ''********************************************************************************
    ''*  処理概要   :  売上データ削除処理
    ''*  引数　　　 :  <I/O>String : エラーメッセージ
    ''*  戻り値　　 :  = 0：OK、-255：NG
    ''********************************************************************************
    Private Function DelUriData(ByRef PO_ErrMsg As String) As Integer
        DelUriData = -255
        Dim strSQL As New StringBuilder
        ' The Select Cases below split these sixteen tables into three groups: the return table
        ' D13_HENKYAK, six maintenance-sales tables keyed by SEIBIURI_DATA_NO, and nine sales and
        ' ledger tables keyed by DATA_NO.
        Dim aryTblName As String() = {"D11_URI_HD", "D12_URI_BD", "DR11_URI_HD_LOG", "DR12_URI_BD_LOG", _
                                      "R11_URINYUKN", "R12_SEIQ", "R31_SOUKO_HIN", "D16_URI_KESI", _
                                      "R13_KAISYU_YOTEI", "D13_HENKYAK", "D57_SEIBIURI_HD", "D58_SEIBIURI_BD", _
                                      "D58_SEIBIURI_BD_SEIBI", "DR57_SEIBIURI_HD_LOG", "DR58_SEIBIURI_BD_LOG", _
                                      "DR58_SEIBIURI_BD_SEIBI_LOG"}
        Dim intCnt As Integer

        ' All five selection steps must run before the delete loop, because they join through
        ' D12_URI_BD and D58_SEIBIURI_BD, which the loop removes. The first step reads order
        ' numbers tagged '4', which only InsertDelWK_Jyu writes. The third, fourth and fifth steps
        ' read WC30_KENSYU, which only MakeWKJyuKensyuData fills. Both of those run inside
        ' DelJyuData, so sales selection depends on the order kind having been processed earlier
        ' against the same work tables.
        Try
            '伝票データクラスのインスタンス化
            m_clsUri = New CLS_D11_Uri(gcnnMain)

            '受注データを元に削除する売上伝票を取得する
            If InsertDelWK_Uri_JDataNo(PO_ErrMsg) <> C_OK Then Exit Try

            '請求残高日より前の締日の売上データを削除しない様にセットする
            If InsertDelWK_Uri_NotJDataNoNotSeibi(PO_ErrMsg) <> C_OK Then Exit Try

            '請求残高日より前の締日の整備売上データを削除しない様にセットする
            If InsertDelWK_Uri_Seibi(PO_ErrMsg) <> C_OK Then Exit Try

            '削除する整備売上伝票に紐づく売上データを取得する
            If InsertDelWK_SeibiUri(PO_ErrMsg) <> C_OK Then Exit Try

            '売上返却データを削除する
            If InsertDelWK_Henkyaku(PO_ErrMsg) <> C_OK Then Exit Try

            ' Each statement LEFT JOINs the work table and then requires WK.DATA_NO IS NOT NULL,
            ' so only rows with a matching work row are deleted. Because of that, every condition
            ' placed in the ON clause acts as a filter on the deleted table. Example: in R12_SEIQ,
            ' a row with DATA_NO 100 and its own code '6' finds no match, even when sales slip 100
            ' is listed under '5', so it stays.
            For intCnt = 0 To aryTblName.Length - 1
                strSQL.Length = 0
                strSQL.AppendLine("DELETE URI ")
                strSQL.AppendLine("FROM " & aryTblName(intCnt) & " AS URI ")
                strSQL.AppendLine("LEFT JOIN WC30_DEL_DENPYO AS WK ON ")

                '伝票番号区分の指定
                Select Case aryTblName(intCnt)
                    ' Chooses which work tag the table is matched against. '8' rows come from
                    ' InsertDelWK_Henkyaku, 'G' rows from InsertDelWK_SeibiUri, and '5' rows from
                    ' the three sales selection steps.
                    Case "D13_HENKYAK" '売上返却
                        strSQL.AppendLine("WK.DEN_BNR_CD ='8' AND  ")
                    Case "D57_SEIBIURI_HD",
                            "D58_SEIBIURI_BD",
                            "D58_SEIBIURI_BD_SEIBI",
                            "DR57_SEIBIURI_HD_LOG",
                            "DR58_SEIBIURI_BD_LOG",
                            "DR58_SEIBIURI_BD_SEIBI_LOG" '整備売上
                        strSQL.AppendLine("WK.DEN_BNR_CD ='G' AND  ")
                    Case Else
                        strSQL.AppendLine("WK.DEN_BNR_CD ='5' AND  ")
                End Select

                '伝票番号区分の指定
                Select Case aryTblName(intCnt)
                    Case "D08_JYU_SYUKKA" '受注出荷
                        strSQL.AppendLine("WK.DATA_NO = URI.URI_DATA_NO AND  ")
                    Case "D13_HENKYAK" '売上返却
                        ' Return rows are matched on HENK_DATA_NO because that is the column
                        ' InsertDelWK_Henkyaku stored as the work DATA_NO.
                        strSQL.AppendLine("WK.DATA_NO = URI.HENK_DATA_NO AND  ")
                    Case "D57_SEIBIURI_HD", "D58_SEIBIURI_BD",
                            "D58_SEIBIURI_BD_SEIBI",
                            "DR57_SEIBIURI_HD_LOG",
                            "DR58_SEIBIURI_BD_LOG",
                            "DR58_SEIBIURI_BD_SEIBI_LOG" '整備売上
                        ' The maintenance tables hold their slip number in SEIBIURI_DATA_NO, the
                        ' same value InsertDelWK_SeibiUri wrote as the work DATA_NO.
                        strSQL.AppendLine("WK.DATA_NO = URI.SEIBIURI_DATA_NO AND  ")
                    Case Else
                        strSQL.AppendLine("WK.DATA_NO = URI.DATA_NO AND  ")
                End Select

                '削除する伝票が対象伝票区分の場合
                Select Case aryTblName(intCnt)
                    ' Other paths also delete from R11_URINYUKN, R12_SEIQ and R31_SOUKO_HIN under
                    ' other codes. Here only rows whose own DEN_BNR_CD is '5' or '9' go with the
                    ' sales slip, and in R31_SOUKO_HIN only '5'.
                    Case "R11_URINYUKN", "R12_SEIQ"
                        strSQL.AppendLine("(URI.DEN_BNR_CD ='5' OR URI.DEN_BNR_CD ='9') AND  ")
                        '倉庫商品累計
                    Case "R31_SOUKO_HIN"
                        strSQL.AppendLine("URI.DEN_BNR_CD ='5' AND  ")
                End Select
                ' The company test on the work row closes the ON clause. The WHERE below repeats
                ' the company test on the deleted table, so another company's rows with the same
                ' number are untouched.
                strSQL.AppendLine("WK.KAISYA_CD = '" & gstrKaiCd & "' ")

                strSQL.AppendLine("WHERE  ")
                strSQL.AppendLine("WK.DATA_NO IS NOT NULL AND  ")
                strSQL.AppendLine("URI.KAISYA_CD ='" & gstrKaiCd & "' ")

                ' Stops at the first failing table and names it in the message. Tables earlier in
                ' the list are already deleted, and this method does nothing to restore them.
                If gcnnMain.RunSql(strSQL.ToString) <> 0 Then
                    PO_ErrMsg = "売上ﾃﾞｰﾀの削除に失敗しました" & aryTblName(intCnt)
                    Exit Try
                End If
            Next

            If gcnnMain.RunSql(strSQL.ToString) <> 0 Then
                PO_ErrMsg = "売上返却ﾃﾞｰﾀの削除に失敗しました"
                Exit Try
            End If

            DelUriData = C_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        End Try

    End Function

    ''********************************************************************************
    ''*  処理概要   :  受注データ削除処理
    ''*  引数　　　 :  <I/O>String : エラーメッセージ
    ''*  戻り値　　 :  = 0：OK、-255：NG
    ''********************************************************************************
    Private Function DelJyuData(ByRef PO_ErrMsg As String) As Integer
        DelJyuData = -255
        Dim strSQL As New StringBuilder
        ' All five tables, including the shipment table D08_SYUKKA, carry JDATA_NO, which is the
        ' key the loop below matches against '4' work rows.
        Dim aryTblName As String() = {"D06_JYU_HD", "D07_JYU_BD", "DR06_JYU_HD_LOG", "DR07_JYU_BD_LOG", "D08_SYUKKA"}
        '基本情報テーブル
        Dim intCnt As Integer

        ' MakeWKJyuKensyuData must come first, because it rebuilds the WC30_JYU and WC30_KENSYU
        ' rows that InsertDelWK_Jyu and InsertDelWK_Kensyu read. InsertDelWK_Syukka reads the '4'
        ' rows InsertDelWK_Jyu has just written and joins through D08_SYUKKA. It therefore has to
        ' run before the loop deletes those D08_SYUKKA rows, or its chain would find nothing.
        Try
            '伝票データクラスのインスタンス化
            m_clsJyu = New CLS_D06_Jyu(gcnnMain)

            '削除する受注データを取得する
            If MakeWKJyuKensyuData(PO_ErrMsg) <> C_OK Then Exit Try

            '受注伝票を削除する
            If InsertDelWK_Jyu(PO_ErrMsg) <> C_OK Then Exit Try

            '受注データに紐づく出荷済データを削除する
            If InsertDelWK_Syukka(PO_ErrMsg) <> C_OK Then Exit Try

            '受注データに紐づく検収データを削除する
            If InsertDelWK_Kensyu(PO_ErrMsg) <> C_OK Then Exit Try

            '各トランザクションを削除
            For intCnt = 0 To aryTblName.Length - 1
                strSQL.Length = 0
                strSQL.AppendLine("DELETE JYU ")
                strSQL.AppendLine("FROM " & aryTblName(intCnt) & " AS JYU ")
                strSQL.AppendLine("LEFT JOIN WC30_DEL_DENPYO AS WK ON ")
                ' Every order table is matched the same way, so there is no per-table Select Case
                ' here, unlike the sales path.
                strSQL.AppendLine("WK.DEN_BNR_CD ='4' AND  ")
                strSQL.AppendLine("WK.DATA_NO = JYU.JDATA_NO AND  ")
                strSQL.AppendLine("WK.KAISYA_CD = '" & gstrKaiCd & "' ")

                strSQL.AppendLine("WHERE  ")
                strSQL.AppendLine("WK.DATA_NO IS NOT NULL AND  ")
                strSQL.AppendLine("JYU.KAISYA_CD ='" & gstrKaiCd & "' ")
                If gcnnMain.RunSql(strSQL.ToString) <> C_OK Then
                    PO_ErrMsg = "受注ﾃﾞｰﾀの削除に失敗しました" & aryTblName(intCnt)
                    Exit Try
                End If
            Next

            '倉庫商品累計テーブル
            '出荷伝票区分を削除
            strSQL.Length = 0
            ' Removes stock-ledger rows whose DATA_NO equals a shipment number that
            ' InsertDelWK_Syukka listed under 'B'. The R31.DEN_BNR_CD = 'B' test keeps ledger rows
            ' of other codes that share the number.
            strSQL.AppendLine("DELETE R31 FROM R31_SOUKO_HIN AS R31 ")
            strSQL.AppendLine("LEFT JOIN WC30_DEL_DENPYO AS WK ON ")
            strSQL.AppendLine("WK.DEN_BNR_CD ='B' AND  ")
            strSQL.AppendLine("WK.DATA_NO = R31.DATA_NO AND  ")
            strSQL.AppendLine("WK.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSQL.AppendLine("WHERE  ")
            strSQL.AppendLine("WK.DATA_NO IS NOT NULL AND  ")
            strSQL.AppendLine("R31.DEN_BNR_CD = 'B' AND  ")
            strSQL.AppendLine("R31.KAISYA_CD ='" & gstrKaiCd & "' ")
            If gcnnMain.RunSql(strSQL.ToString) <> C_OK Then
                PO_ErrMsg = "倉庫商品累計　出荷ﾃﾞｰﾀの削除に失敗しました"
                Exit Try
            End If

            '検収データ
            Dim aryKenDelTbl As String() = {"D53_KENSYU_HD", "D54_KENSYU_BD", "D54_KENSYU_BD_SEIBI",
                                            "DR53_KENSYU_HD_LOG", "DR54_KENSYU_BD_LOG", "DR54_KENSYU_BD_SEIBI_LOG",
                                            "R31_SOUKO_HIN"}
            '各トランザクションを削除
            For intCnt = 0 To aryKenDelTbl.Length - 1
                strSQL.Length = 0
                strSQL.AppendLine("DELETE FROM " & aryKenDelTbl(intCnt) & " ")
                strSQL.AppendLine("FROM " & aryKenDelTbl(intCnt) & " AS KEN ")
                strSQL.AppendLine("LEFT JOIN WC30_DEL_DENPYO AS WK ON ")
                strSQL.AppendLine("WK.DEN_BNR_CD ='E' AND  ")

                ' Inspection rows are matched against the 'E' rows from InsertDelWK_Kensyu. The
                ' inspection tables carry the number in KENSYU_DATA_NO. R31_SOUKO_HIN keeps it in
                ' DATA_NO and is further limited to its own code 'E'.
                If aryKenDelTbl(intCnt) = "R31_SOUKO_HIN" Then
                    strSQL.AppendLine("KEN.DEN_BNR_CD = 'E' AND  ")
                    strSQL.AppendLine("WK.DATA_NO = KEN.DATA_NO AND  ")
                Else
                    strSQL.AppendLine("WK.DATA_NO = KEN.KENSYU_DATA_NO AND  ")
                End If

                strSQL.AppendLine("WK.KAISYA_CD = '" & gstrKaiCd & "' ")

                strSQL.AppendLine("WHERE  ")
                strSQL.AppendLine("WK.DATA_NO IS NOT NULL AND  ")
                strSQL.AppendLine("KEN.KAISYA_CD ='" & gstrKaiCd & "' ")
                If gcnnMain.RunSql(strSQL.ToString) <> C_OK Then
                    PO_ErrMsg = "検収ﾃﾞｰﾀの削除に失敗しました" & aryKenDelTbl(intCnt)
                    Exit Try
                End If
            Next

            '倉庫商品累計テーブル
            '返却伝票区分を削除
            If gcnnMain.RunSql(strSQL.ToString) <> C_OK Then
                PO_ErrMsg = "倉庫商品累計　返却ﾃﾞｰﾀの削除に失敗しました"
                Exit Try
            End If

            DelJyuData = C_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        End Try

    End Function

    ''********************************************************************************
    ''*  処理概要   :  見積データ削除処理
    ''*  引数　　　 :  <I/O>String : エラーメッセージ
    ''*  戻り値　　 :  = 0：OK、-255：NG
    ''********************************************************************************
    Private Function DelMitData(ByRef PO_ErrMsg As String) As Integer
        DelMitData = -255
        Dim strSQL As New StringBuilder
        Dim aryMitDelTbl As String() = {"D01_MIT_HD", "D02_MIT_BD", "DR01_MIT_HD_LOG", "DR02_MIT_BD_LOG"}
        '基本情報テーブル
        Dim intCnt As Integer

        ' Quote deletion reads no other kind's work rows. InsertDelWK_Mit selects by date alone,
        ' and the four tables are matched on MDATA_NO against 'C' rows.
        Try
            '伝票データクラスのインスタンス化
            m_clsMit = New CLS_D01_Mit(gcnnMain)

            '削除する見積データを取得する
            If InsertDelWK_Mit(PO_ErrMsg) <> C_OK Then Exit Try

            '見積伝票を削除する
            '各トランザクションを削除
            For intCnt = 0 To aryMitDelTbl.Length - 1
                strSQL.Length = 0
                strSQL.AppendLine("DELETE MIT ")
                strSQL.AppendLine("FROM " & aryMitDelTbl(intCnt) & " AS MIT ")
                strSQL.AppendLine("LEFT JOIN WC30_DEL_DENPYO AS WK ON ")
                strSQL.AppendLine("WK.DEN_BNR_CD ='C' AND  ")
                strSQL.AppendLine("WK.DATA_NO = MIT.MDATA_NO AND  ")
                strSQL.AppendLine("WK.KAISYA_CD = '" & gstrKaiCd & "' ")

                strSQL.AppendLine("WHERE  ")
                strSQL.AppendLine("WK.DATA_NO IS NOT NULL AND  ")
                strSQL.AppendLine("MIT.KAISYA_CD ='" & gstrKaiCd & "' ")
                If gcnnMain.RunSql(strSQL.ToString) <> C_OK Then
                    PO_ErrMsg = "見積ﾃﾞｰﾀの削除に失敗しました" & aryMitDelTbl(intCnt)
                    Exit Try
                End If
            Next

            DelMitData = C_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        End Try

    End Function

    ''********************************************************************************
    ''*  処理概要   :  仕入データ削除処理
    ''*  引数　　　 :  <I/O>String : エラーメッセージ
    ''*  戻り値　　 :  = 0：OK、-255：NG
    ''********************************************************************************
    Private Function DelSirData(ByRef PO_ErrMsg As String) As Integer
        DelSirData = -255
        Dim strSQL As New StringBuilder
        Dim aryTblName As String() = {"D31_SIR_HD", "D32_SIR_BD", "DR31_SIR_HD_LOG", "DR32_SIR_BD_LOG",
                                        "R21_SIRSHA", "R22_SIHA", "R31_SOUKO_HIN", "D36_SIR_KESI", "R23_KESAI_YOTEI"}
        '基本情報テーブル
        Dim intCnt As Integer

        ' InsertDelWK_Sir writes the '1' rows first. The loop then matches every table on DATA_NO,
        ' with extra own-code limits on the ledger tables set by the Select Case below.
        Try
            '伝票データクラスのインスタンス化
            m_clsSir = New CLS_D31_Sir(gcnnMain)

            '仕入伝票を削除する
            If InsertDelWK_Sir(PO_ErrMsg) <> C_OK Then Exit Try

            '各トランザクションを削除
            For intCnt = 0 To aryTblName.Length - 1
                strSQL.Length = 0
                strSQL.AppendLine("DELETE SIR ")
                strSQL.AppendLine("FROM " & aryTblName(intCnt) & " AS SIR ")
                strSQL.AppendLine("LEFT JOIN WC30_DEL_DENPYO AS WK ON ")
                strSQL.AppendLine("WK.DEN_BNR_CD ='1' AND  ")

                If aryTblName(intCnt) = "D23_HTU_NYUUKA" Then
                    strSQL.AppendLine("WK.DATA_NO = SIR.SIR_DATA_NO AND  ")
                Else
                    strSQL.AppendLine("WK.DATA_NO = SIR.DATA_NO AND  ")
                End If

                ' R21_SIRSHA and R22_SIHA lose only rows whose own code is '1' or '9', and
                ' R31_SOUKO_HIN only '1'. Ledger rows of other kinds that share the number stay.
                Select Case aryTblName(intCnt)
                    Case "R21_SIRSHA", "R22_SIHA"
                        strSQL.AppendLine("(SIR.DEN_BNR_CD ='1' OR SIR.DEN_BNR_CD ='9') AND  ")
                    Case "R31_SOUKO_HIN"
                        strSQL.AppendLine("SIR.DEN_BNR_CD ='1' AND  ")
                End Select
                strSQL.AppendLine("WK.KAISYA_CD = '" & gstrKaiCd & "' ")

                strSQL.AppendLine("WHERE  ")
                strSQL.AppendLine("WK.DATA_NO IS NOT NULL AND  ")
                strSQL.AppendLine("SIR.KAISYA_CD ='" & gstrKaiCd & "' ")
                If gcnnMain.RunSql(strSQL.ToString) <> C_OK Then
                    PO_ErrMsg = "仕入ﾃﾞｰﾀの削除に失敗しました" & aryTblName(intCnt)
                    Exit Try
                End If
            Next

            ' A second stock-ledger pass removes R31 rows whose DENKU_CD is '830' and whose
            ' DATA_NO is among the '1' work numbers, whatever their own DEN_BNR_CD. The work
            ' numbers go through SELECT DISTINCT first, so each ledger row meets at most one work
            ' row even if a number was listed twice.
            strSQL.Length = 0
            strSQL.AppendLine("DELETE R31 FROM R31_SOUKO_HIN AS R31 ")
            strSQL.AppendLine("LEFT JOIN ")
            strSQL.AppendLine("( ")
            strSQL.AppendLine("SELECT DISTINCT ")
            strSQL.AppendLine("KAISYA_CD, ")
            strSQL.AppendLine("DATA_NO ")
            strSQL.AppendLine("FROM WC30_DEL_DENPYO ")
            strSQL.AppendLine("WHERE  ")
            strSQL.AppendLine("DEN_BNR_CD ='1' AND KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(") AS WK ON ")
            strSQL.AppendLine("R31.DENKU_CD ='830' AND ")
            strSQL.AppendLine("WK.DATA_NO = R31.DATA_NO AND ")
            strSQL.AppendLine("WK.KAISYA_CD = R31.KAISYA_CD ")
            strSQL.AppendLine("WHERE  ")
            strSQL.AppendLine("WK.DATA_NO IS NOT NULL AND ")
            strSQL.AppendLine("R31.KAISYA_CD='" & gstrKaiCd & "' ")

            If gcnnMain.RunSql(strSQL.ToString) <> C_OK Then
                PO_ErrMsg = "売上返却ﾃﾞｰﾀの削除に失敗しました"
                Exit Try
            End If

            DelSirData = C_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        End Try

    End Function

    ''********************************************************************************
    ''*  処理概要   :  発注データ削除処理
    ''*  引数　　　 :  <I/O>String : エラーメッセージ
    ''*  戻り値　　 :  = 0：OK、-255：NG
    ''********************************************************************************
    Private Function DelHtuData(ByRef PO_ErrMsg As String) As Integer
        DelHtuData = -255
        Dim strSQL As New StringBuilder
        Dim aryTblName As String() = {"D21_HTU_HD", "D22_HTU_BD", "DR21_HTU_HD_LOG", "DR22_HTU_BD_LOG", "D23_HTU_NYUUKA"}
        '基本情報テーブル
        Dim intCnt As Integer

        ' Purchase-order tables, including the receipt table D23_HTU_NYUUKA, all carry HDATA_NO
        ' and are matched against the '0' rows written by InsertDelWK_Htu.
        Try
            '伝票データクラスのインスタンス化
            m_clsHtu = New CLS_D21_Htu(gcnnMain)

            '削除する発注データを取得する
            If InsertDelWK_Htu(PO_ErrMsg) <> C_OK Then Exit Try

            '発注伝票を削除する
            '各トランザクションを削除
            For intCnt = 0 To aryTblName.Length - 1
                strSQL.Length = 0
                strSQL.AppendLine("DELETE HTU ")
                strSQL.AppendLine("FROM " & aryTblName(intCnt) & " AS HTU ")
                strSQL.AppendLine("LEFT JOIN WC30_DEL_DENPYO AS WK ON ")
                strSQL.AppendLine("WK.DEN_BNR_CD ='0' AND  ")
                strSQL.AppendLine("WK.DATA_NO = HTU.HDATA_NO AND  ")
                strSQL.AppendLine("WK.KAISYA_CD = '" & gstrKaiCd & "' ")

                strSQL.AppendLine("WHERE  ")
                strSQL.AppendLine("WK.DATA_NO IS NOT NULL AND  ")
                strSQL.AppendLine("HTU.KAISYA_CD ='" & gstrKaiCd & "' ")
                If gcnnMain.RunSql(strSQL.ToString) <> C_OK Then
                    PO_ErrMsg = "発注ﾃﾞｰﾀの削除に失敗しました" & aryTblName(intCnt)
                    Exit Try
                End If
            Next

            DelHtuData = C_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        End Try

    End Function

    ''********************************************************************************
    ''*  処理概要   :  入出庫データ削除処理
    ''*  引数　　　 :  <I/O>String : エラーメッセージ
    ''*  戻り値　　 :  = 0：OK、-255：NG
    ''********************************************************************************
    Private Function DelNskData(ByRef PO_ErrMsg As String) As Integer
        DelNskData = -255
        Dim strSQL As New StringBuilder
        Dim aryTblName As String() = {"D41_NYUSYU_HD", "D42_NYUSYU_BD", "DR41_NYUSYU_HD_LOG", "DR42_NYUSYU_BD_LOG", "R31_SOUKO_HIN"}
        '基本情報テーブル
        Dim intCnt As Integer

        ' InsertDelWK_Nsk lists stock-movement headers under '7' by date. The loop then matches
        ' all five tables on DATA_NO.
        Try
            '仮伝票データクラスのインスタンス化
            m_clsNsk = New CLS_D41_Nsk(gcnnMain)

            '入出庫伝票を削除する
            If InsertDelWK_Nsk(PO_ErrMsg) <> C_OK Then Exit Try

            '各トランザクションを削除
            For intCnt = 0 To aryTblName.Length - 1
                strSQL.Length = 0
                strSQL.AppendLine("DELETE NSK ")
                strSQL.AppendLine("FROM " & aryTblName(intCnt) & " AS NSK ")
                strSQL.AppendLine("LEFT JOIN WC30_DEL_DENPYO AS WK ON ")
                strSQL.AppendLine("WK.DEN_BNR_CD ='7' AND  ")
                strSQL.AppendLine("WK.DATA_NO = NSK.DATA_NO AND  ")

                ' Only R31_SOUKO_HIN gets the own-code test, so stock-ledger rows of other kinds
                ' that share the movement number stay.
                Select Case aryTblName(intCnt)
                    Case "R31_SOUKO_HIN"
                        strSQL.AppendLine("NSK.DEN_BNR_CD ='7' AND  ")
                End Select
                strSQL.AppendLine("WK.KAISYA_CD = '" & gstrKaiCd & "' ")

                strSQL.AppendLine("WHERE  ")
                strSQL.AppendLine("WK.DATA_NO IS NOT NULL AND  ")
                strSQL.AppendLine("NSK.KAISYA_CD ='" & gstrKaiCd & "' ")
                If gcnnMain.RunSql(strSQL.ToString) <> C_OK Then
                    PO_ErrMsg = "入出庫ﾃﾞｰﾀの削除に失敗しました" & aryTblName(intCnt)
                    Exit Try
                End If
            Next

            DelNskData = C_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        End Try

    End Function

    ''********************************************************************************
    ''*  処理概要   :  入金データ削除処理
    ''*  引数　　　 :  <I/O>String : エラーメッセージ
    ''*  戻り値　　 :  = 0：OK、-255：NG
    ''********************************************************************************
    Private Function DelNykData(ByRef PO_ErrMsg As String) As Integer
        DelNykData = -255
        Dim com01Err As Com01Def.Com01Err
        Dim dsKetui As DataSet = Nothing
        Dim strSQL As New StringBuilder
        Dim aryTblName As String() = {"D71_NYUKN_HD", "D72_NYUKN_BD", "DR71_NYUKN_HD_LOG", "DR72_NYUKN_BD_LOG",
                                        "R11_URINYUKN", "R12_SEIQ", "D16_URI_KESI"}
        '基本情報テーブル
        Dim intCnt As Integer

        ' Works in two passes. First comes the work-table pass over the seven tables. Then a
        ' per-slip pass through m_clsNyk covers payment headers that the work-table selection did
        ' not take.
        Try
            '伝票データクラスのインスタンス化
            m_clsNyk = New CLS_D71_Nyk(gcnnMain)

            '入金伝票を削除する
            If InsertDelWK_Nyk(PO_ErrMsg) <> C_OK Then Exit Try

            '各トランザクションを削除
            For intCnt = 0 To aryTblName.Length - 1
                strSQL.Length = 0
                strSQL.AppendLine("DELETE NYK ")
                strSQL.AppendLine("FROM " & aryTblName(intCnt) & " AS NYK ")
                strSQL.AppendLine("LEFT JOIN WC30_DEL_DENPYO AS WK ON ")
                strSQL.AppendLine("WK.DEN_BNR_CD ='6' AND  ")

                ' D16_URI_KESI holds the payment number in NYUKN_DATA_NO, while every other table
                ' here holds it in DATA_NO.
                Select Case aryTblName(intCnt)
                    Case "D16_URI_KESI"
                        strSQL.AppendLine("WK.DATA_NO = NYK.NYUKN_DATA_NO AND  ")
                    Case Else
                        strSQL.AppendLine("WK.DATA_NO = NYK.DATA_NO AND  ")
                End Select

                ' R11_URINYUKN and R12_SEIQ also carry sales rows, which the sales path deletes
                ' under '5' or '9'. Only their '6' rows go here.
                Select Case aryTblName(intCnt)
                    Case "R11_URINYUKN", "R12_SEIQ"
                        strSQL.AppendLine("NYK.DEN_BNR_CD ='6' AND  ")
                End Select
                strSQL.AppendLine("WK.KAISYA_CD = '" & gstrKaiCd & "' ")

                strSQL.AppendLine("WHERE  ")
                strSQL.AppendLine("WK.DATA_NO IS NOT NULL AND  ")
                strSQL.AppendLine("NYK.KAISYA_CD ='" & gstrKaiCd & "' ")
                If gcnnMain.RunSql(strSQL.ToString) <> C_OK Then
                    PO_ErrMsg = "入金ﾃﾞｰﾀの削除に失敗しました" & aryTblName(intCnt)
                    Exit Try
                End If
            Next

            ' Runs after the bulk deletes, so it reads only payment headers still present with
            ' DEN_YMD on or before m_DelSetlYmd. These are ones InsertDelWK_Nyk left out, for
            ' example a header whose SIME_YMD is later than its billing balance date.
            strSQL.Length = 0
            strSQL.AppendLine("SELECT DISTINCT ")
            strSQL.AppendLine("DATA_NO ")
            strSQL.AppendLine("FROM D71_NYUKN_HD  ")
            strSQL.AppendLine("WHERE DEN_YMD <= '" & m_DelSetlYmd & "' AND  ")
            strSQL.AppendLine("KAISYA_CD ='" & gstrKaiCd & "'  ")
            dsKetui = New DataSet
            com01Err = gcnnMain.ExecuteAdapter(strSQL.ToString, dsKetui, "")
            ' Both Ok and Inv lead into the per-slip loop. Any other result leaves -255 with the
            ' fetch-failure message.
            Select Case com01Err
                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    For i As Integer = 0 To dsKetui.Tables(0).Rows.Count - 1
                        '残高処理クラス
                        m_clsNyk.m_Joken.Initialize()

                        ' Resets m_Joken, then sets FuriOyaDataNo from this header's DATA_NO, so
                        ' each GetDenpyoLst call is built from one header's number.
                        m_clsNyk.m_Joken.FuriOyaDataNo = CInt(dsKetui.Tables(0).Rows(i).Item("DATA_NO"))

                        Dim lstKeiku As New List(Of CLS_D71_Nyk.gtypNykHd)
                        ' A negative result from GetDenpyoLst stops the method with -255.
                        ' Otherwise each listed slip is removed through DeleteOneDenpyo, and the
                        ' first nonzero result stops the method with the earlier slips already
                        ' removed.
                        If m_clsNyk.GetDenpyoLst(lstKeiku, PO_ErrMsg, True) < 0 Then
                            Exit Try
                        End If

                        '伝票削除
                        For i1 As Integer = 0 To lstKeiku.Count - 1
                            If m_clsNyk.DeleteOneDenpyo(lstKeiku(i1), "", False, PO_ErrMsg) <> 0 Then
                                Exit Try
                            End If
                        Next
                    Next
                    DelNykData = C_OK
                Case Else
                    PO_ErrMsg = "入金ﾃﾞｰﾀの取得に失敗しました"
            End Select

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        Finally
            ' Disposes the DataSet on every exit path. Any error while disposing is swallowed, so
            ' it cannot replace the result or message already set.
            Try
                If dsKetui IsNot Nothing Then
                    dsKetui.Dispose()
                    dsKetui = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    ''********************************************************************************
    ''*  処理概要   :  支払データ削除処理
    ''*  引数　　　 :  <I/O>String : エラーメッセージ
    ''*  戻り値　　 :  = 0：OK、-255：NG
    ''********************************************************************************
    Private Function DelShaData(ByRef PO_ErrMsg As String) As Integer
        DelShaData = -255
        Dim strSQL As New StringBuilder
        ' In R21_SIRSHA and R22_SIHA only rows whose own code is '3' go, so ledger rows of other
        ' slip types that share the number stay.
        Dim aryTblName As String() = {"D81_SHA_HD", "D82_SHA_BD", "DR81_SHA_HD_LOG", "DR82_SHA_BD_LOG", _
                                      "R21_SIRSHA", "R22_SIHA", "D36_SIR_KESI"}
        '基本情報テーブル
        Dim intCnt As Integer

        ' InsertDelWK_Sha writes the '3' rows first. Then all seven tables, including
        ' D36_SIR_KESI, are matched on DATA_NO.
        Try
            '仮伝票データクラスのインスタンス化
            m_clsSha = New CLS_D81_Sha(gcnnMain)

            '支払伝票を削除する
            If InsertDelWK_Sha(PO_ErrMsg) <> C_OK Then Exit Try

            '各トランザクションを削除
            For intCnt = 0 To aryTblName.Length - 1
                strSQL.Length = 0
                strSQL.AppendLine("DELETE SHA ")
                strSQL.AppendLine("FROM " & aryTblName(intCnt) & " AS SHA ")
                strSQL.AppendLine("LEFT JOIN WC30_DEL_DENPYO AS WK ON ")
                strSQL.AppendLine("WK.DEN_BNR_CD ='3' AND  ")
                strSQL.AppendLine("WK.DATA_NO = SHA.DATA_NO AND  ")
                Select Case aryTblName(intCnt)
                    Case "R21_SIRSHA", "R22_SIHA"
                        strSQL.AppendLine("SHA.DEN_BNR_CD ='3' AND  ")
                End Select
                strSQL.AppendLine("WK.KAISYA_CD = '" & gstrKaiCd & "' ")

                strSQL.AppendLine("WHERE  ")
                strSQL.AppendLine("WK.DATA_NO IS NOT NULL AND  ")
                strSQL.AppendLine("SHA.KAISYA_CD ='" & gstrKaiCd & "' ")
                If gcnnMain.RunSql(strSQL.ToString) <> C_OK Then
                    PO_ErrMsg = "支払ﾃﾞｰﾀの削除に失敗しました" & aryTblName(intCnt)
                    Exit Try
                End If
            Next

            DelShaData = C_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        End Try

    End Function

    ''********************************************************************************
    ''*  処理概要   :  売上データ削除　対象伝票をワークへ保存
    ''*  引数　　　 :  <I/O>String : エラーメッセージ
    ''*  戻り値　　 :  = 0：OK、-255：NG
    ''********************************************************************************
    Private Function InsertDelWK_Uri_JDataNo(ByRef PO_ErrMsg As String) As Integer
        InsertDelWK_Uri_JDataNo = -255
        Dim strSQL As New StringBuilder

        Try
            PO_ErrMsg = ""

            '削除ワークへの追加
            strSQL.Length = 0

            ' Lists under '5' the sales headers whose JDATA_NO is an order already listed under
            ' '4'. The SELECT supplies company, kind code, number and DENKU_CD in that order,
            ' because the INSERT gives no column list. Headers without bodies drop out, since the
            ' NULL SEIBIURI_DATA_NO fails the test. With no DISTINCT, the select yields one row
            ' for each qualifying body.
            strSQL.AppendLine("INSERT INTO WC30_DEL_DENPYO ")
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine("D11.KAISYA_CD, ")
            strSQL.AppendLine("'5', ")
            strSQL.AppendLine("D11.DATA_NO, ")
            strSQL.AppendLine("'' AS DENKU_CD ")
            strSQL.AppendLine("FROM D11_URI_HD AS D11 ")
            strSQL.AppendLine("--売上ﾎﾞﾃﾞｨ ")
            strSQL.AppendLine("LEFT JOIN D12_URI_BD AS D12 ON ")
            strSQL.AppendLine("D12.DATA_NO = D11.DATA_NO AND ")
            strSQL.AppendLine("D12.KAISYA_CD ='" & gstrKaiCd & "' ")

            strSQL.AppendLine("LEFT JOIN WC30_DEL_DENPYO AS WK ON ")
            strSQL.AppendLine("WK.DEN_BNR_CD = '4' AND ")
            strSQL.AppendLine("WK.DATA_NO = D11.JDATA_NO AND ")
            strSQL.AppendLine("WK.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSQL.AppendLine("WHERE  ")
            strSQL.AppendLine("D12.SEIBIURI_DATA_NO = 0 AND" & vbTab & "--整備売上ﾃﾞｰﾀNoが無いもの ")
            strSQL.AppendLine("D11.KAISYA_CD = '" & gstrKaiCd & "' AND ")
            strSQL.AppendLine("WK.DATA_NO IS NOT NULL ")
            If gcnnMain.RunSql(strSQL.ToString) <> C_OK Then
                PO_ErrMsg = "削除対象ワークの更新に失敗しました（売上）"
                Exit Try
            End If

            InsertDelWK_Uri_JDataNo = C_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        End Try

    End Function

    ''********************************************************************************
    ''*  処理概要   :  売上データ削除 請求残高日前の売上伝票を対象から省く
    ''*  引数　　　 :  <I/O>String : エラーメッセージ
    ''*  戻り値　　 :  = 0：OK、-255：NG
    ''********************************************************************************
    Private Function InsertDelWK_Uri_NotJDataNoNotSeibi(ByRef PO_ErrMsg As String) As Integer
        InsertDelWK_Uri_NotJDataNoNotSeibi = -255
        Dim strSQL As New StringBuilder

        Try
            PO_ErrMsg = ""

            '削除ワークへの追加
            strSQL.Length = 0

            ' Adds sales headers that have a body tied to neither an order nor a maintenance slip
            ' (JDATA_NO = 0 and SEIBIURI_DATA_NO = 0). The header's SIME_YMD must also be on or
            ' before the billing balance date ST_SEZN_YMD. A header with no M63_SEQSK_ZAN row
            ' compares against NULL and is never listed. DISTINCT leaves one row per header.
            strSQL.AppendLine("INSERT INTO WC30_DEL_DENPYO ")
            strSQL.AppendLine("SELECT DISTINCT ")
            strSQL.AppendLine("D11.KAISYA_CD, ")
            strSQL.AppendLine("'5', ")
            strSQL.AppendLine("D11.DATA_NO, ")
            strSQL.AppendLine("'' AS DENKU_CD ")
            strSQL.AppendLine("FROM D11_URI_HD AS D11 ")
            strSQL.AppendLine("LEFT JOIN D12_URI_BD AS D12 ON ")
            strSQL.AppendLine("D12.DATA_NO = D11.DATA_NO AND  ")
            strSQL.AppendLine("D12.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSQL.AppendLine("LEFT JOIN M63_SEQSK_ZAN AS ZAN ON ")
            strSQL.AppendLine("ZAN.SEQSK_CD = D11.SEQSK_CD AND  ")
            strSQL.AppendLine("ZAN.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSQL.AppendLine("WHERE  ")
            strSQL.AppendLine("D11.KAISYA_CD = '" & gstrKaiCd & "' AND  ")
            strSQL.AppendLine("D12.JDATA_NO = 0 AND  ")
            strSQL.AppendLine("D12.SEIBIURI_DATA_NO = 0 AND  ")
            strSQL.AppendLine("D11.SIME_YMD <= ZAN.ST_SEZN_YMD AND  ")
            ' The global gunyZAIKO_KJN setting decides whether HAIT_YMD or DEN_YMD is compared.
            ' The cutoff is m_DelSetlYmd after Com06_DDto99.
            If gunyZAIKO_KJN = genmZaikoKjn.HaitYmd Then
                strSQL.AppendLine("D11.HAIT_YMD <= '" & Com06_DDto99(m_DelSetlYmd) & "' ")
            Else
                strSQL.AppendLine("D11.DEN_YMD <= '" & Com06_DDto99(m_DelSetlYmd) & "' ")
            End If
            If gcnnMain.RunSql(strSQL.ToString) <> C_OK Then
                PO_ErrMsg = "削除対象ワークの更新に失敗しました（売上）"
                Exit Try
            End If

            InsertDelWK_Uri_NotJDataNoNotSeibi = C_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        End Try

    End Function

    ''********************************************************************************
    ''*  処理概要   :  売上データ削除　対象の整備売上から削除する整備売上を取得しワークへ保存
    ''*  引数　　　 :  <I/O>String : エラーメッセージ
    ''*  戻り値　　 :  = 0：OK、-255：NG
    ''********************************************************************************
    Private Function InsertDelWK_Uri_Seibi(ByRef PO_ErrMsg As String) As Integer
        InsertDelWK_Uri_Seibi = -255
        Dim strSQL As New StringBuilder

        Try
            PO_ErrMsg = ""

            '削除ワークへの追加
            strSQL.Length = 0

            ' Lists under '5' the sales headers with a body whose maintenance line (matched on
            ' SEIBIURI_DATA_NO and SEIBIURI_MEI_SEQ) points at an inspection line held in
            ' WC30_KENSYU. With three inner joins, a header is listed only when that whole chain
            ' exists, so an empty WC30_KENSYU adds nothing.
            strSQL.AppendLine("INSERT INTO WC30_DEL_DENPYO ")
            strSQL.AppendLine("SELECT DISTINCT ")
            strSQL.AppendLine("D11.KAISYA_CD, ")
            strSQL.AppendLine("'5', ")
            strSQL.AppendLine("D11.DATA_NO, ")
            strSQL.AppendLine("'' AS DENKU_CD ")
            strSQL.AppendLine("FROM D11_URI_HD AS D11 ")
            strSQL.AppendLine("--売上ﾎﾞﾃﾞｨ ")
            strSQL.AppendLine("INNER JOIN D12_URI_BD AS D12 ON ")
            strSQL.AppendLine("D12.DATA_NO = D11.DATA_NO AND  ")
            strSQL.AppendLine("D12.KAISYA_CD ='" & gstrKaiCd & "'  ")

            strSQL.AppendLine("--整備売上ﾃﾞｰﾀ ")
            strSQL.AppendLine("INNER JOIN D58_SEIBIURI_BD AS D58 ON ")
            strSQL.AppendLine("D58.SEIBIURI_DATA_NO = D12.SEIBIURI_DATA_NO AND ")
            strSQL.AppendLine("D58.SEIBIURI_MEI_SEQ = D12.SEIBIURI_MEI_SEQ AND ")
            strSQL.AppendLine("D58.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSQL.AppendLine("--検収ﾜｰｸ ")
            strSQL.AppendLine("INNER JOIN WC30_KENSYU AS WK_K ON ")
            strSQL.AppendLine("WK_K.KENSYU_DATA_NO = D58.KENSYU_DATA_NO AND ")
            strSQL.AppendLine("WK_K.KENSYU_MEI_SEQ = D58.KENSYU_MEI_SEQ AND ")
            strSQL.AppendLine("WK_K.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSQL.AppendLine("WHERE  ")
            strSQL.AppendLine("D11.KAISYA_CD = '" & gstrKaiCd & "' ")

            If gcnnMain.RunSql(strSQL.ToString) <> C_OK Then
                PO_ErrMsg = "削除対象ワークの更新に失敗しました（売上）"
                Exit Try
            End If

            InsertDelWK_Uri_Seibi = C_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        End Try

    End Function

    ''********************************************************************************
    ''*  処理概要   :  売上データ削除 削除する整備売上データに紐づく売上データをワークへ保存
    ''*  引数　　　 :  <I/O>String : エラーメッセージ
    ''*  戻り値　　 :  = 0：OK、-255：NG
    ''********************************************************************************
    Private Function InsertDelWK_SeibiUri(ByRef PO_ErrMsg As String) As Integer
        InsertDelWK_SeibiUri = -255
        Dim strSQL As New StringBuilder

        Try
            PO_ErrMsg = ""

            '削除ワークへの追加
            strSQL.Length = 0

            ' Lists maintenance-sales headers under 'G' when any of their body lines points at an
            ' inspection line in WC30_KENSYU. The WHERE on WC30.KENSYU_DATA_NO turns that LEFT
            ' JOIN into a filter. The join to D58_SEIBIURI_BD_SEIBI filters nothing and only
            ' multiplies rows, and DISTINCT removes the repeats.
            strSQL.AppendLine("INSERT INTO WC30_DEL_DENPYO ")
            strSQL.AppendLine("SELECT DISTINCT ")
            strSQL.AppendLine("HD.KAISYA_CD, ")
            strSQL.AppendLine("'G', ")
            strSQL.AppendLine("HD.SEIBIURI_DATA_NO,  ")
            strSQL.AppendLine("'' AS DENKU_CD  ")
            strSQL.AppendLine("FROM D58_SEIBIURI_BD AS BD ")

            strSQL.AppendLine("--整備売上ﾍｯﾀﾞ ")
            strSQL.AppendLine("LEFT JOIN D57_SEIBIURI_HD AS HD ON ")
            strSQL.AppendLine("HD.SEIBIURI_DATA_NO = BD.SEIBIURI_DATA_NO AND ")
            strSQL.AppendLine("HD.KAISYA_CD ='" & gstrKaiCd & "' ")

            strSQL.AppendLine("--整備詳細ﾃﾞｰﾀ ")
            strSQL.AppendLine("LEFT JOIN D58_SEIBIURI_BD_SEIBI AS BDS ON  ")
            strSQL.AppendLine("BDS.SEIBIURI_DATA_NO = BD.SEIBIURI_DATA_NO AND ")
            strSQL.AppendLine("BDS.SEIBIURI_MEI_SEQ = BD.SEIBIURI_MEI_SEQ AND ")
            strSQL.AppendLine("BDS.KAISYA_CD ='" & gstrKaiCd & "' ")

            strSQL.AppendLine("--検収ﾜｰｸ ")
            strSQL.AppendLine("LEFT JOIN WC30_KENSYU AS WC30 ON ")
            strSQL.AppendLine("WC30.KENSYU_DATA_NO = BD.KENSYU_DATA_NO AND ")
            strSQL.AppendLine("WC30.KENSYU_MEI_SEQ = BD.KENSYU_MEI_SEQ AND ")
            strSQL.AppendLine("WC30.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSQL.AppendLine("WHERE  ")
            strSQL.AppendLine("WC30.KENSYU_DATA_NO IS NOT NULL AND  ")
            strSQL.AppendLine("BD.KAISYA_CD ='" & gstrKaiCd & "' ")

            If gcnnMain.RunSql(strSQL.ToString) <> C_OK Then
                PO_ErrMsg = "削除対象ワークの更新に失敗しました（整備売上）"
                Exit Try
            End If

            InsertDelWK_SeibiUri = C_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        End Try

    End Function

    ''********************************************************************************
    ''*  処理概要   :  売上返却データ削除　対象伝票をワークへ保存
    ''*  引数　　　 :  <I/O>String : エラーメッセージ
    ''*  戻り値　　 :  = 0：OK、-255：NG
    ''********************************************************************************
    Private Function InsertDelWK_Henkyaku(ByRef PO_ErrMsg As String) As Integer
        InsertDelWK_Henkyaku = -255
        Dim strSQL As New StringBuilder

        Try
            PO_ErrMsg = ""

            '削除ワークへの追加
            strSQL.Length = 0

            ' Lists return slips under '8' by HENK_DATA_NO when their inspection line
            ' (KENSYU_DATA_NO and KENSYU_MEI_SEQ, same company) is in WC30_KENSYU; the inner join
            ' does the filtering. A return with two matching lines yields two rows, since there is
            ' no DISTINCT.
            strSQL.AppendLine("INSERT INTO WC30_DEL_DENPYO ")
            strSQL.AppendLine("SELECT  ")
            strSQL.AppendLine("D13.KAISYA_CD, ")
            strSQL.AppendLine("'8', ")
            strSQL.AppendLine("HENK_DATA_NO,  ")
            strSQL.AppendLine("'' AS DENKU_CD  ")
            strSQL.AppendLine("FROM D13_HENKYAK AS D13 ")

            strSQL.AppendLine("INNER JOIN WC30_KENSYU AS WK ON ")
            strSQL.AppendLine("WK.KENSYU_DATA_NO = D13.KENSYU_DATA_NO AND ")
            strSQL.AppendLine("WK.KENSYU_MEI_SEQ = D13.KENSYU_MEI_SEQ AND ")
            strSQL.AppendLine("WK.KAISYA_CD = D13.KAISYA_CD ")

            strSQL.AppendLine("WHERE  ")
            strSQL.AppendLine("D13.KAISYA_CD ='" & gstrKaiCd & "' ")
            If gcnnMain.RunSql(strSQL.ToString) <> C_OK Then
                PO_ErrMsg = "削除対象ワークの更新に失敗しました（返却ﾃﾞｰﾀ）"
                Exit Try
            End If

            InsertDelWK_Henkyaku = C_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        End Try

    End Function

    ''********************************************************************************
    ''*  処理概要   :  見積データ削除　対象伝票をワークへ保存
    ''*  引数　　　 :  <I/O>String : エラーメッセージ
    ''*  戻り値　　 :  = 0：OK、-255：NG
    ''********************************************************************************
    Private Function InsertDelWK_Mit(ByRef PO_ErrMsg As String) As Integer
        InsertDelWK_Mit = -255
        Dim strSQL As New StringBuilder

        Try
            PO_ErrMsg = ""

            '削除ワークへの追加
            strSQL.Length = 0

            ' Lists every quote header dated on or before m_DelSetlYmd under 'C'. The body join
            ' does not filter, so DISTINCT turns a quote with three bodies into one work row. The
            ' company column is written from gstrKaiCd rather than read from the row.
            strSQL.AppendLine("INSERT INTO WC30_DEL_DENPYO   ")
            strSQL.AppendLine("SELECT DISTINCT  ")
            strSQL.AppendLine("'" & gstrKaiCd & "',  ")
            strSQL.AppendLine("'C',  ")
            strSQL.AppendLine("HD.MDATA_NO,  ")
            strSQL.AppendLine("'' AS DENKU_CD  ")
            strSQL.AppendLine("FROM  ")
            strSQL.AppendLine("D01_MIT_HD AS HD ")
            strSQL.AppendLine("LEFT JOIN D02_MIT_BD AS BD ON ")
            strSQL.AppendLine("BD.MDATA_NO = HD.MDATA_NO AND ")
            strSQL.AppendLine("BD.KAISYA_CD = HD.KAISYA_CD ")
            strSQL.AppendLine("WHERE  ")
            strSQL.AppendLine("HD.DEN_YMD <= '" & m_DelSetlYmd & "' AND  ")
            strSQL.AppendLine("HD.KAISYA_CD = '" & gstrKaiCd & "' ")
            If gcnnMain.RunSql(strSQL.ToString) <> C_OK Then
                PO_ErrMsg = "削除対象ワークの更新に失敗しました（見積）"
                Exit Try
            End If

            InsertDelWK_Mit = C_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        End Try

    End Function

    ''********************************************************************************
    ''*  処理概要   :  受注データ削除　対象伝票をワークへ保存
    ''*  引数　　　 :  <I/O>String : エラーメッセージ
    ''*  戻り値　　 :  = 0：OK、-255：NG
    ''********************************************************************************
    Private Function InsertDelWK_Jyu(ByRef PO_ErrMsg As String) As Integer
        InsertDelWK_Jyu = -255
        Dim strSQL As New StringBuilder

        Try
            PO_ErrMsg = ""

            '削除ワークへの追加
            strSQL.Length = 0

            ' Lists under '4' each order in WC30_JYU that has at least one line passing the test
            ' below; one passing line is enough, even if other lines fail. Subquery WK_K ties each
            ' inspection line in WC30_KENSYU to an order line through its return slip
            ' (D13_HENKYAK) and that return's shipment (D08_SYUKKA).
            strSQL.AppendLine("INSERT INTO WC30_DEL_DENPYO   ")
            strSQL.AppendLine("/*◆削除してokな受注ﾃﾞｰﾀを取得する*/ ")
            strSQL.AppendLine("SELECT DISTINCT  ")
            strSQL.AppendLine("'" & gstrKaiCd & "',  ")
            strSQL.AppendLine("'4',  ")
            strSQL.AppendLine("JDATA_NO,  ")
            strSQL.AppendLine("'' AS DENKU_CD  ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine("( ")
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine("WK_J.JDATA_NO, ")
            strSQL.AppendLine("WK_J.JMEI_SEQ, ")
            ' The product-kind class of the line's shipment decides the test. Below
            ' genmHinSyuBnr.Syukka, the number is forced to 0, so the line passes with no
            ' inspection at all. Otherwise the line keeps the inspection number found through
            ' WK_K, which is NULL when no listed inspection is linked to it. A missing M62 row
            ' makes the comparison unknown, so the ELSE branch is taken.
            strSQL.AppendLine("CASE WHEN M62.HIN_SYU_BNR < '" & FKDef.genmHinSyuBnr.Syukka & "' THEN 0 ELSE WK_K.KENSYU_DATA_NO END AS KENSYU_DATA_NO, ")
            strSQL.AppendLine("M62.HIN_SYU_BNR ")
            strSQL.AppendLine("FROM WC30_JYU AS WK_J ")
            strSQL.AppendLine("LEFT JOIN ")
            strSQL.AppendLine("( ")
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine("WC30_K.KENSYU_DATA_NO, ")
            strSQL.AppendLine("WC30_K.KENSYU_MEI_SEQ, ")
            strSQL.AppendLine("D08.JDATA_NO, ")
            strSQL.AppendLine("D08.JMEI_SEQ ")
            strSQL.AppendLine("FROM WC30_KENSYU AS WC30_K ")
            strSQL.AppendLine("--返却ﾃﾞｰﾀ ")
            strSQL.AppendLine("LEFT JOIN D13_HENKYAK AS D13 ON ")
            strSQL.AppendLine("D13.KENSYU_DATA_NO = WC30_K.KENSYU_DATA_NO AND ")
            strSQL.AppendLine("D13.KENSYU_MEI_SEQ = WC30_K.KENSYU_MEI_SEQ AND ")
            strSQL.AppendLine("D13.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQL.AppendLine("--出荷ﾃﾞｰﾀ ")
            strSQL.AppendLine("LEFT JOIN D08_SYUKKA AS D08 ON ")
            strSQL.AppendLine("D08.SYUKKA_DATA_NO = D13.SYUKKA_DATA_NO AND ")
            strSQL.AppendLine("D08.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine("WC30_K.KAISYA_CD='" & gstrKaiCd & "' ")
            strSQL.AppendLine(" ")
            strSQL.AppendLine(") AS WK_K ON ")
            strSQL.AppendLine("WK_K.JDATA_NO = WK_J.JDATA_NO AND ")
            strSQL.AppendLine("WK_K.JMEI_SEQ = WK_J.JMEI_SEQ ")
            strSQL.AppendLine("--出荷ﾃﾞｰﾀ ")
            strSQL.AppendLine("LEFT JOIN D08_SYUKKA AS D08 ON ")
            strSQL.AppendLine("D08.JDATA_NO = WK_J.JDATA_NO AND ")
            strSQL.AppendLine("D08.JMEI_SEQ = WK_J.JMEI_SEQ AND ")
            strSQL.AppendLine("D08.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQL.AppendLine("--商品種別ﾏｽﾀ ")
            strSQL.AppendLine("LEFT JOIN M62_HIN_SYU AS M62 ON ")
            strSQL.AppendLine("M62.HIN_SYU_CD = D08.HIN_SYU_CD AND ")
            strSQL.AppendLine("M62.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine("WK_J.KAISYA_CD='" & gstrKaiCd & "' ")
            strSQL.AppendLine(") AS S ")
            strSQL.AppendLine(" ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine("S.KENSYU_DATA_NO IS NOT NULL ")
            strSQL.AppendLine("ORDER BY ")
            strSQL.AppendLine("S.JDATA_NO ")
            If gcnnMain.RunSql(strSQL.ToString) <> C_OK Then
                PO_ErrMsg = "削除対象ワークの更新に失敗しました（受注）"
                Exit Try
            End If

            InsertDelWK_Jyu = C_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        End Try

    End Function

    ''********************************************************************************
    ''*  処理概要   :  検収データ削除　対象伝票をワークへ保存
    ''*  引数　　　 :  <I/O>String : エラーメッセージ
    ''*  戻り値　　 :  = 0：OK、-255：NG
    ''********************************************************************************
    Private Function InsertDelWK_Kensyu(ByRef PO_ErrMsg As String) As Integer
        InsertDelWK_Kensyu = -255
        Dim strSQL As New StringBuilder

        Try
            PO_ErrMsg = ""

            '削除ワークへの追加
            strSQL.Length = 0

            ' Repeats the line-level subquery of InsertDelWK_Jyu but writes the inspection numbers
            ' under 'E'.
            strSQL.AppendLine("INSERT INTO WC30_DEL_DENPYO   ")
            strSQL.AppendLine("/*◆削除してokな検収ﾃﾞｰﾀを取得する*/ ")
            strSQL.AppendLine("SELECT DISTINCT  ")
            strSQL.AppendLine("'" & gstrKaiCd & "',  ")
            strSQL.AppendLine("'E',  ")
            strSQL.AppendLine("KENSYU_DATA_NO,  ")
            strSQL.AppendLine("'' AS DENKU_CD  ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine("( ")
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine("WK_J.JDATA_NO, ")
            strSQL.AppendLine("WK_J.JMEI_SEQ, ")
            strSQL.AppendLine("CASE WHEN M62.HIN_SYU_BNR < '91' THEN 0 ELSE WK_K.KENSYU_DATA_NO END AS KENSYU_DATA_NO, ")
            strSQL.AppendLine("M62.HIN_SYU_BNR ")
            strSQL.AppendLine("FROM WC30_JYU AS WK_J ")
            strSQL.AppendLine("LEFT JOIN ")
            strSQL.AppendLine("( ")
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine("WC30_K.KENSYU_DATA_NO, ")
            strSQL.AppendLine("WC30_K.KENSYU_MEI_SEQ, ")
            strSQL.AppendLine("D08.JDATA_NO, ")
            strSQL.AppendLine("D08.JMEI_SEQ ")
            strSQL.AppendLine("FROM WC30_KENSYU AS WC30_K ")
            strSQL.AppendLine("--返却ﾃﾞｰﾀ ")
            strSQL.AppendLine("LEFT JOIN D13_HENKYAK AS D13 ON ")
            strSQL.AppendLine("D13.KENSYU_DATA_NO = WC30_K.KENSYU_DATA_NO AND ")
            strSQL.AppendLine("D13.KENSYU_MEI_SEQ = WC30_K.KENSYU_MEI_SEQ AND ")
            strSQL.AppendLine("D13.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQL.AppendLine("--出荷ﾃﾞｰﾀ ")
            strSQL.AppendLine("LEFT JOIN D08_SYUKKA AS D08 ON ")
            strSQL.AppendLine("D08.SYUKKA_DATA_NO = D13.SYUKKA_DATA_NO AND ")
            strSQL.AppendLine("D08.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine("WC30_K.KAISYA_CD='" & gstrKaiCd & "' ")
            strSQL.AppendLine(" ")
            strSQL.AppendLine(") AS WK_K ON ")
            strSQL.AppendLine("WK_K.JDATA_NO = WK_J.JDATA_NO AND ")
            strSQL.AppendLine("WK_K.JMEI_SEQ = WK_J.JMEI_SEQ ")
            strSQL.AppendLine("--出荷ﾃﾞｰﾀ ")
            strSQL.AppendLine("LEFT JOIN D08_SYUKKA AS D08 ON ")
            strSQL.AppendLine("D08.JDATA_NO = WK_J.JDATA_NO AND ")
            strSQL.AppendLine("D08.JMEI_SEQ = WK_J.JMEI_SEQ AND ")
            strSQL.AppendLine("D08.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQL.AppendLine("--商品種別ﾏｽﾀ ")
            strSQL.AppendLine("LEFT JOIN M62_HIN_SYU AS M62 ON ")
            strSQL.AppendLine("M62.HIN_SYU_CD = D08.HIN_SYU_CD AND ")
            strSQL.AppendLine("M62.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine("WK_J.KAISYA_CD='" & gstrKaiCd & "' ")
            strSQL.AppendLine(") AS S ")
            strSQL.AppendLine(" ")
            strSQL.AppendLine("WHERE ")
            ' Lines whose class is below '91' were forced to 0 and drop out here. Only lines at or
            ' above it, linked through a return to an inspection in WC30_KENSYU, contribute.
            ' Example: such a line linked to inspection 700 adds ('E', 700); a line below '91'
            ' adds nothing.
            strSQL.AppendLine("S.KENSYU_DATA_NO IS NOT NULL AND S.KENSYU_DATA_NO <> 0 ")
            strSQL.AppendLine("ORDER BY ")
            strSQL.AppendLine("S.KENSYU_DATA_NO ")
            If gcnnMain.RunSql(strSQL.ToString) <> C_OK Then
                PO_ErrMsg = "削除対象ワークの更新に失敗しました（受注）"
                Exit Try
            End If

            InsertDelWK_Kensyu = C_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        End Try

    End Function

    ''********************************************************************************
    ''*  処理概要   :  出荷済データ削除　対象伝票をワークへ保存
    ''*  引数　　　 :  <I/O>String : エラーメッセージ
    ''*  戻り値　　 :  = 0：OK、-255：NG
    ''********************************************************************************
    Private Function InsertDelWK_Syukka(ByRef PO_ErrMsg As String) As Integer
        InsertDelWK_Syukka = -255
        Dim strSQL As New StringBuilder

        Try
            PO_ErrMsg = ""

            '削除ワークへの追加
            strSQL.Length = 0

            ' Lists under 'B' the shipment numbers on stock-ledger rows of code 'B' whose shipment
            ' belongs to an order already listed under '4'. The path runs from R31.SYUKKA_DATA_NO
            ' through D08_SYUKKA to D08.JDATA_NO. It fails to find anything once the order loop
            ' has deleted those D08_SYUKKA rows.
            strSQL.AppendLine("INSERT INTO WC30_DEL_DENPYO ")
            strSQL.AppendLine("SELECT DISTINCT ")
            strSQL.AppendLine("'" & gstrKaiCd & "', ")
            strSQL.AppendLine("'B', ")
            strSQL.AppendLine("R31.SYUKKA_DATA_NO, ")
            strSQL.AppendLine("'' ")

            strSQL.AppendLine("FROM R31_SOUKO_HIN AS R31 ")
            strSQL.AppendLine("LEFT JOIN D08_SYUKKA AS D08 ON ")
            strSQL.AppendLine("D08.SYUKKA_DATA_NO = R31.SYUKKA_DATA_NO AND ")
            strSQL.AppendLine("D08.KAISYA_CD = R31.KAISYA_CD  ")

            strSQL.AppendLine("LEFT JOIN WC30_DEL_DENPYO AS WK ON ")
            strSQL.AppendLine("WK.DEN_BNR_CD = '4' AND ")
            strSQL.AppendLine("D08.JDATA_NO = WK.DATA_NO AND ")
            strSQL.AppendLine("D08.KAISYA_CD= WK.KAISYA_CD ")

            strSQL.AppendLine("WHERE  ")
            strSQL.AppendLine("R31.DEN_BNR_CD='B' AND ")
            strSQL.AppendLine("R31.KAISYA_CD ='" & gstrKaiCd & "' AND ")
            strSQL.AppendLine("WK.DATA_NO IS NOT NULL ")

            If gcnnMain.RunSql(strSQL.ToString) <> C_OK Then
                PO_ErrMsg = "削除対象ワークの更新に失敗しました（出荷）"
                Exit Try
            End If
            InsertDelWK_Syukka = C_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Lists purchase headers under '1'. A header qualifies when its SIME_YMD is on or before its
    ''' payee's balance date ST_SHZN_YMD from M64_SIHSK_ZAN. Its HAIT_YMD or DEN_YMD, chosen by
    ''' gunyZAIKO_KJN, must also be on or before the converted cutoff. A header without a balance
    ''' row compares against NULL and stays out, and failure returns -255 with a message.
    ''' </summary>
    Private Function InsertDelWK_Sir(ByRef PO_ErrMsg As String) As Integer
        InsertDelWK_Sir = -255
        Dim strSQL As New StringBuilder

        Try
            PO_ErrMsg = ""

            '削除ワークへの追加
            strSQL.Length = 0

            strSQL.AppendLine("INSERT INTO WC30_DEL_DENPYO   ")
            strSQL.AppendLine("SELECT  ")
            strSQL.AppendLine("'" & gstrKaiCd & "',  ")
            strSQL.AppendLine("'1',  ")
            strSQL.AppendLine("HD.DATA_NO,  ")
            strSQL.AppendLine("'' AS DENKU_CD  ")
            strSQL.AppendLine("FROM D31_SIR_HD AS HD  ")
            strSQL.AppendLine("LEFT JOIN M64_SIHSK_ZAN AS ZAN ON ")
            strSQL.AppendLine("ZAN.SIHSK_CD = HD.SIHSK_CD AND  ")
            strSQL.AppendLine("ZAN.KAISYA_CD = HD.KAISYA_CD ")
            strSQL.AppendLine("WHERE  ")
            strSQL.AppendLine("HD.KAISYA_CD = '" & gstrKaiCd & "' AND  ")
            strSQL.AppendLine("HD.SIME_YMD <= ZAN.ST_SHZN_YMD AND  ")
            If gunyZAIKO_KJN = genmZaikoKjn.HaitYmd Then
                strSQL.AppendLine("HD.HAIT_YMD <= '" & Com06_DDto99(m_DelSetlYmd) & "' ")
            Else
                strSQL.AppendLine("HD.DEN_YMD <= '" & Com06_DDto99(m_DelSetlYmd) & "' ")
            End If
            If gcnnMain.RunSql(strSQL.ToString) <> C_OK Then
                PO_ErrMsg = "削除対象ワークの更新に失敗しました（仕入）"
                Exit Try
            End If

            InsertDelWK_Sir = C_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Lists under '0' the purchase orders dated on or before m_DelSetlYmd that have no open line.
    ''' For each payee, the latest closing date of the purchases made against the order must be on
    ''' or before that payee's ST_SHZN_YMD. Failure returns -255 with a message.
    ''' </summary>
    Private Function InsertDelWK_Htu(ByRef PO_ErrMsg As String) As Integer
        InsertDelWK_Htu = -255
        Dim strSQL As New StringBuilder

        Try
            PO_ErrMsg = ""

            '削除ワークへの追加
            strSQL.Length = 0

            strSQL.AppendLine("INSERT INTO WC30_DEL_DENPYO   ")
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine("'" & gstrKaiCd & "',  ")
            strSQL.AppendLine("'0',  ")
            strSQL.AppendLine("HD.HDATA_NO, ")
            strSQL.AppendLine("'' AS DENKU_CD  ")
            strSQL.AppendLine("FROM D21_HTU_HD AS HD ")
            ' Subquery BD collects orders that have any line whose NYUUKA_FL differs from
            ' genmNyuukaFl.All and whose LINE_NO is below gunyTAX_LAST_LINE_NO. The final
            ' BD.HDATA_NO IS NULL keeps only orders absent from it, so lines at or past that line
            ' number never hold an order back.
            strSQL.AppendLine("LEFT JOIN ")
            strSQL.AppendLine("( ")
            strSQL.AppendLine("SELECT DISTINCT HDATA_NO FROM D22_HTU_BD ")
            strSQL.AppendLine("WHERE  ")
            strSQL.AppendLine("NYUUKA_FL <>" & FKDef.genmNyuukaFl.All & " AND ")
            strSQL.AppendLine("LINE_NO < " & gunyTAX_LAST_LINE_NO & " AND ")
            strSQL.AppendLine("KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(") AS BD ON  ")
            strSQL.AppendLine("HD.HDATA_NO =BD.HDATA_NO and ")
            strSQL.AppendLine("HD.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' D31 gives the latest SIME_YMD for each payee and order among purchases carrying that
            ' HDATA_NO. An order with no purchase gets a NULL MAX_SIME_YMD and is not listed.
            ' Example: an order bought from payees A and B yields two rows; if only A's latest
            ' date is within A's balance date, the order is listed once, through A's row.
            strSQL.AppendLine("LEFT JOIN( ")
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine("SIHSK_CD, ")
            strSQL.AppendLine("HDATA_NO, ")
            strSQL.AppendLine("MAX(SIME_YMD) AS MAX_SIME_YMD  ")
            strSQL.AppendLine("FROM D31_SIR_HD ")
            strSQL.AppendLine("WHERE  ")
            strSQL.AppendLine("HDATA_NO <>0 AND ")
            strSQL.AppendLine("KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQL.AppendLine("GROUP BY  ")
            strSQL.AppendLine("SIHSK_CD,HDATA_NO ")
            strSQL.AppendLine(") AS D31 ON ")
            strSQL.AppendLine("D31.HDATA_NO = HD.HDATA_NO AND  ")
            strSQL.AppendLine("HD.KAISYA_CD ='" & gstrKaiCd & "' ")

            strSQL.AppendLine("LEFT JOIN M64_SIHSK_ZAN AS M64 ON  ")
            strSQL.AppendLine("M64.SIHSK_CD = D31.SIHSK_CD AND  ")
            strSQL.AppendLine("M64.KAISYA_CD = '" & gstrKaiCd & "'  ")


            strSQL.AppendLine("WHERE  ")
            strSQL.AppendLine("HD.DEN_YMD <= '" & m_DelSetlYmd & "' AND ")
            strSQL.AppendLine("HD.KAISYA_CD ='" & gstrKaiCd & "' AND ")
            strSQL.AppendLine("D31.MAX_SIME_YMD<= M64.ST_SHZN_YMD AND ")
            strSQL.AppendLine("BD.HDATA_NO IS NULL ")
            If gcnnMain.RunSql(strSQL.ToString) <> C_OK Then
                PO_ErrMsg = "削除対象ワークの更新に失敗しました（発注）"
                Exit Try
            End If

            InsertDelWK_Htu = C_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Lists every stock-movement header dated on or before m_DelSetlYmd under '7'. The body join
    ''' does not filter, and DISTINCT removes the repeats it causes.
    ''' </summary>
    Private Function InsertDelWK_Nsk(ByRef PO_ErrMsg As String) As Integer
        InsertDelWK_Nsk = -255
        Dim strSQL As New StringBuilder

        Try
            PO_ErrMsg = ""

            '削除ワークへの追加
            strSQL.Length = 0

            strSQL.AppendLine("INSERT INTO WC30_DEL_DENPYO   ")
            strSQL.AppendLine("SELECT DISTINCT  ")
            strSQL.AppendLine("'" & gstrKaiCd & "',  ")
            strSQL.AppendLine("'7',  ")
            strSQL.AppendLine("HD.DATA_NO,  ")
            strSQL.AppendLine("'' AS DENKU_CD  ")
            strSQL.AppendLine("FROM  ")
            strSQL.AppendLine("D41_NYUSYU_HD AS HD ")
            strSQL.AppendLine("LEFT JOIN D42_NYUSYU_BD AS BD ON ")
            strSQL.AppendLine("BD.DATA_NO = HD.DATA_NO AND ")
            strSQL.AppendLine("BD.KAISYA_CD = HD.KAISYA_CD ")
            strSQL.AppendLine("WHERE  ")
            strSQL.AppendLine("HD.DEN_YMD <= '" & m_DelSetlYmd & "' AND  ")
            strSQL.AppendLine("HD.KAISYA_CD = '" & gstrKaiCd & "' ")
            If gcnnMain.RunSql(strSQL.ToString) <> C_OK Then
                PO_ErrMsg = "削除対象ワークの更新に失敗しました（入出庫）"
                Exit Try
            End If

            InsertDelWK_Nsk = C_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        End Try

    End Function
    ''' <summary>
    ''' Lists under '6' the payment headers whose SIME_YMD is on or before both the billing balance
    ''' date ST_SEZN_YMD and the converted cutoff. A header with no M63_SEQSK_ZAN row is left out,
    ''' because the comparison with NULL fails.
    ''' </summary>
    Private Function InsertDelWK_Nyk(ByRef PO_ErrMsg As String) As Integer
        InsertDelWK_Nyk = -255
        Dim strSQL As New StringBuilder

        Try
            PO_ErrMsg = ""

            '削除ワークへの追加
            strSQL.Length = 0

            strSQL.AppendLine("INSERT INTO WC30_DEL_DENPYO   ")
            strSQL.AppendLine("SELECT  ")
            strSQL.AppendLine("'" & gstrKaiCd & "',  ")
            strSQL.AppendLine("'6',  ")
            strSQL.AppendLine("HD.DATA_NO,  ")
            strSQL.AppendLine("'' AS DENKU_CD  ")
            strSQL.AppendLine("FROM D71_NYUKN_HD AS HD  ")
            strSQL.AppendLine("LEFT JOIN M63_SEQSK_ZAN AS ZAN ON ")
            strSQL.AppendLine("ZAN.SEQSK_CD = HD.SEQSK_CD AND  ")
            strSQL.AppendLine("ZAN.KAISYA_CD = HD.KAISYA_CD ")
            strSQL.AppendLine("WHERE  ")
            strSQL.AppendLine("HD.KAISYA_CD = '" & gstrKaiCd & "' AND  ")
            strSQL.AppendLine("HD.SIME_YMD <= ZAN.ST_SEZN_YMD AND  ")
            strSQL.AppendLine("HD.SIME_YMD <= '" & Com06_DDto99(m_DelSetlYmd) & "' ")
            If gcnnMain.RunSql(strSQL.ToString) <> C_OK Then
                PO_ErrMsg = "削除対象ワークの更新に失敗しました（入金）"
                Exit Try
            End If

            InsertDelWK_Nyk = C_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Follows the same rule as InsertDelWK_Nyk, but on D81_SHA_HD under '3'. It uses the payee
    ''' balance date ST_SHZN_YMD from M64_SIHSK_ZAN, so a header without a balance row is left out.
    ''' </summary>
    Private Function InsertDelWK_Sha(ByRef PO_ErrMsg As String) As Integer
        InsertDelWK_Sha = -255
        Dim strSQL As New StringBuilder

        Try
            PO_ErrMsg = ""

            '削除ワークへの追加
            strSQL.Length = 0

            strSQL.AppendLine("INSERT INTO WC30_DEL_DENPYO   ")
            strSQL.AppendLine("SELECT  ")
            strSQL.AppendLine("'" & gstrKaiCd & "',  ")
            strSQL.AppendLine("'3',  ")
            strSQL.AppendLine("HD.DATA_NO,  ")
            strSQL.AppendLine("'' AS DENKU_CD  ")
            strSQL.AppendLine("FROM D81_SHA_HD AS HD  ")
            strSQL.AppendLine("LEFT JOIN M64_SIHSK_ZAN AS ZAN ON ")
            strSQL.AppendLine("ZAN.SIHSK_CD = HD.SIHSK_CD AND  ")
            strSQL.AppendLine("ZAN.KAISYA_CD = HD.KAISYA_CD ")
            strSQL.AppendLine("WHERE  ")
            strSQL.AppendLine("HD.KAISYA_CD = '" & gstrKaiCd & "' AND  ")
            strSQL.AppendLine("HD.SIME_YMD <= ZAN.ST_SHZN_YMD AND  ")
            strSQL.AppendLine("HD.SIME_YMD <= '" & Com06_DDto99(m_DelSetlYmd) & "' ")
            If gcnnMain.RunSql(strSQL.ToString) <> C_OK Then
                PO_ErrMsg = "削除対象ワークの更新に失敗しました（支払）"
                Exit Try
            End If

            InsertDelWK_Sha = C_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        End Try

    End Function
    ''********************************************************************************
    ''*  処理概要   :  受注データに紐づく検収情報を売上により使いまわされないか調べる
    ''*  引数　　　 :  <I/O>String : エラーメッセージ
    ''*  戻り値　　 :  = 0：OK、-255：NG
    ''********************************************************************************
    '
    Private Function MakeWKJyuKensyuData(ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New Text.StringBuilder
        MakeWKJyuKensyuData = -255

        Try
            PO_ErrMsg = ""

            strSQL.Length = 0
            ' Empties WC30_JYU for all companies before refilling, so candidates from an earlier
            ' run cannot reach InsertDelWK_Jyu or InsertDelWK_Kensyu.
            strSQL.AppendLine("DELETE FROM WC30_JYU ")
            If gcnnMain.RunSql(strSQL.ToString) <> 0 Then
                PO_ErrMsg = "ワークの削除に失敗しました"
                Exit Try
            End If

            strSQL.Length = 0
            ' Seeds order lines of orders whose START_YMD is before the billing balance date,
            ' reached through the customer's SEQSK_CD. Orders whose customer has no balance row
            ' are skipped, because the comparison with NULL fails.
            strSQL.AppendLine("INSERT INTO WC30_JYU  ")
            strSQL.AppendLine("/* ")
            strSQL.AppendLine("◆開始日が請求残高日より前の受注明細ﾃﾞｰﾀを一旦ワークテーブルへ保存する ")
            strSQL.AppendLine("*/ ")
            strSQL.AppendLine("SELECT DISTINCT  ")
            strSQL.AppendLine("D07.KAISYA_CD, ")
            strSQL.AppendLine("D07.JDATA_NO, ")
            strSQL.AppendLine("D07.JMEI_SEQ  ")
            strSQL.AppendLine("FROM D06_JYU_HD AS D06 ")
            strSQL.AppendLine("--受注ﾎﾞﾃﾞｨ ")
            strSQL.AppendLine("LEFT JOIN D07_JYU_BD AS D07 ON ")
            strSQL.AppendLine("D07.JDATA_NO = D06.JDATA_NO AND  ")
            strSQL.AppendLine("D07.KAISYA_CD = D06.KAISYA_CD  ")
            strSQL.AppendLine("--得意先M ")
            strSQL.AppendLine("LEFT JOIN M32_TOKSK AS M32 ON ")
            strSQL.AppendLine("M32.TOKSK_CD = D06.TOKSK_CD AND ")
            strSQL.AppendLine("M32.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQL.AppendLine("--請求先残高M ")
            strSQL.AppendLine("LEFT JOIN M63_SEQSK_ZAN AS M63 ON ")
            strSQL.AppendLine("M63.SEQSK_CD = M32.SEQSK_CD AND ")
            strSQL.AppendLine("M63.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("WHERE  ")
            strSQL.AppendLine("D06.START_YMD < M63.ST_SEZN_YMD AND ")
            strSQL.AppendLine("D06.KAISYA_CD = '" & gstrKaiCd & "' ")
            If gcnnMain.RunSql(strSQL.ToString) <> 0 Then
                PO_ErrMsg = "ワークの追加に失敗しました"
                Exit Try
            End If

            strSQL.Length = 0
            strSQL.AppendLine("/* ")
            strSQL.AppendLine("◆未出荷がある受注ﾃﾞｰﾀをワークから削除する ")
            strSQL.AppendLine("*/ ")
            ' This and the next two deletes join on JDATA_NO alone, so each removes every line of
            ' a matching order. Here, an order whose header still has SYUKKA_ALL_FL = 0 leaves
            ' entirely.
            strSQL.AppendLine("DELETE FROM WC30_JYU ")
            strSQL.AppendLine("FROM WC30_JYU AS WK ")
            strSQL.AppendLine("LEFT JOIN ")
            strSQL.AppendLine("( ")
            strSQL.AppendLine("SELECT * FROM D06_JYU_HD ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine("SYUKKA_ALL_FL =0 AND    --全数出荷済区分＝未出荷あり ")
            strSQL.AppendLine("KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQL.AppendLine(") AS D06 ON ")
            strSQL.AppendLine("D06.JDATA_NO = WK.JDATA_NO AND ")
            strSQL.AppendLine("D06.KAISYA_CD = WK.KAISYA_CD ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine("D06.JDATA_NO IS NOT NULL ")
            If gcnnMain.RunSql(strSQL.ToString) <> 0 Then
                PO_ErrMsg = "ワークの削除に失敗しました"
                Exit Try
            End If

            strSQL.Length = 0
            strSQL.AppendLine("/* ")
            strSQL.AppendLine("◆種別分類が営業在庫増減用以上且つ ")
            strSQL.AppendLine("返却済区分が返却残ありを削除する ")
            strSQL.AppendLine("*/ ")
            ' Removes orders that have any shipment with HEN_SUMI_FL = 0 whose product class
            ' M62.HIN_SYU_BNR is 91 or more. Shipments of lower classes do not hold an order back.
            strSQL.AppendLine("DELETE FROM WC30_JYU ")
            strSQL.AppendLine("FROM WC30_JYU AS WK ")
            strSQL.AppendLine("LEFT JOIN ")
            strSQL.AppendLine("( ")
            strSQL.AppendLine("SELECT DISTINCT D08.KAISYA_CD, D08.JDATA_NO FROM D08_SYUKKA AS D08 ")
            strSQL.AppendLine("--商品種別ﾏｽﾀ ")
            strSQL.AppendLine("LEFT JOIN M62_HIN_SYU AS M62 ON ")
            strSQL.AppendLine("M62.HIN_SYU_CD = D08.HIN_SYU_CD AND ")
            strSQL.AppendLine("M62.KAISYA_CD = D08.KAISYA_CD ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine("D08.HEN_SUMI_FL = 0 AND        --返却済区分=返却残あり ")
            strSQL.AppendLine("D08.KAISYA_CD = '" & gstrKaiCd & "' AND ")
            strSQL.AppendLine("M62.HIN_SYU_BNR >= 91 ")
            strSQL.AppendLine(") AS D08 ON ")
            strSQL.AppendLine("D08.JDATA_NO = WK.JDATA_NO AND ")
            strSQL.AppendLine("D08.KAISYA_CD =WK.KAISYA_CD ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine("D08.JDATA_NO IS NOT NULL ")
            If gcnnMain.RunSql(strSQL.ToString) <> 0 Then
                PO_ErrMsg = "ワークの削除に失敗しました"
                Exit Try
            End If

            strSQL.Length = 0
            strSQL.AppendLine("/* ")
            strSQL.AppendLine("◆請求残高日より後の締日を持つ売上ﾃﾞｰﾀに ")
            strSQL.AppendLine("紐づいている受注ﾃﾞｰﾀは削除 ")
            strSQL.AppendLine("*/ ")
            ' Removes orders referenced by any sales header whose SIME_YMD is later than its
            ' billing balance date. Sales rows with JDATA_NO = 0 are excluded, so they cannot
            ' match anything.
            strSQL.AppendLine("DELETE WC30_JYU ")
            strSQL.AppendLine("FROM WC30_JYU AS WK ")
            strSQL.AppendLine("LEFT JOIN ")
            strSQL.AppendLine("( ")
            strSQL.AppendLine("SELECT DISTINCT ")
            strSQL.AppendLine("D11.JDATA_NO ")
            strSQL.AppendLine("FROM D11_URI_HD AS D11 ")
            strSQL.AppendLine("--請求先残高ﾏｽﾀ ")
            strSQL.AppendLine("LEFT JOIN M63_SEQSK_ZAN AS M63 ON ")
            strSQL.AppendLine("M63.SEQSK_CD = D11.SEQSK_CD AND ")
            strSQL.AppendLine("M63.KAISYA_CD = D11.KAISYA_CD ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine("D11.SIME_YMD > ST_SEZN_YMD AND ")
            strSQL.AppendLine("D11.JDATA_NO <> 0 AND ")
            strSQL.AppendLine("D11.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQL.AppendLine(") AS D11 ON ")
            strSQL.AppendLine("D11.JDATA_NO = WK.JDATA_NO ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine("D11.JDATA_NO IS NOT NULL ")
            If gcnnMain.RunSql(strSQL.ToString) <> 0 Then
                PO_ErrMsg = "ワークの削除に失敗しました"
                Exit Try
            End If


            strSQL.Length = 0
            ' Empties WC30_KENSYU for all companies before refilling. The sales path reads this
            ' table too, so it has to be rebuilt before InsertDelWK_Uri_Seibi,
            ' InsertDelWK_SeibiUri and InsertDelWK_Henkyaku run.
            strSQL.AppendLine("DELETE FROM WC30_KENSYU ")
            If gcnnMain.RunSql(strSQL.ToString) <> 0 Then
                PO_ErrMsg = "ワークの削除に失敗しました"
                Exit Try
            End If

            strSQL.Length = 0
            ' Seeds inspection lines of inspections whose HENK_YMD is before the billing balance
            ' date, found through customer and billing code in the same way as for orders.
            strSQL.AppendLine("INSERT INTO WC30_KENSYU  ")
            strSQL.AppendLine("/* ")
            strSQL.AppendLine("◆全ての検収明細ﾃﾞｰﾀを一旦ワークテーブルへ保存する ")
            strSQL.AppendLine("*/ ")
            strSQL.AppendLine("SELECT DISTINCT  ")
            strSQL.AppendLine("D54.KAISYA_CD, ")
            strSQL.AppendLine("D54.KENSYU_DATA_NO, ")
            strSQL.AppendLine("D54.KENSYU_MEI_SEQ ")
            strSQL.AppendLine("FROM D53_KENSYU_HD AS D53 ")
            strSQL.AppendLine("--検収ﾎﾞﾃﾞｨ ")
            strSQL.AppendLine("LEFT JOIN D54_KENSYU_BD AS D54 ON ")
            strSQL.AppendLine("D54.KENSYU_DATA_NO = D53.KENSYU_DATA_NO AND ")
            strSQL.AppendLine("D54.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("--得意先M ")
            strSQL.AppendLine("LEFT JOIN M32_TOKSK AS M32 ON ")
            strSQL.AppendLine("M32.TOKSK_CD = D53.TOKSK_CD AND ")
            strSQL.AppendLine("M32.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("--請求先残高M ")
            strSQL.AppendLine("LEFT JOIN M63_SEQSK_ZAN AS M63 ON ")
            strSQL.AppendLine("M63.SEQSK_CD = M32.SEQSK_CD AND ")
            strSQL.AppendLine("M63.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("WHERE  ")
            strSQL.AppendLine("D53.HENK_YMD < M63.ST_SEZN_YMD AND ")
            strSQL.AppendLine("D53.KAISYA_CD = '" & gstrKaiCd & "' ")
            If gcnnMain.RunSql(strSQL.ToString) <> 0 Then
                PO_ErrMsg = "ワークの削除に失敗しました"
                Exit Try
            End If

            strSQL.Length = 0
            strSQL.AppendLine("/* ")
            strSQL.AppendLine("◆請求残高日より後の締日を持つ売上ﾃﾞｰﾀに紐づいている検収ﾃﾞｰﾀを削除する ")
            strSQL.AppendLine("*/ ")
            strSQL.AppendLine("DELETE WC30_KENSYU ")
            strSQL.AppendLine("FROM WC30_KENSYU AS WK ")
            strSQL.AppendLine("LEFT JOIN ")
            strSQL.AppendLine("( ")
            strSQL.AppendLine("SELECT DISTINCT ")
            strSQL.AppendLine("D12.KAISYA_CD, ")
            strSQL.AppendLine("D12.KENSYU_DATA_NO, ")
            strSQL.AppendLine("D12.KENSYU_MEI_SEQ ")
            strSQL.AppendLine("FROM D11_URI_HD AS D11 ")
            strSQL.AppendLine("--売上ﾎﾞﾃﾞｨ ")
            strSQL.AppendLine("LEFT JOIN D12_URI_BD AS D12 ON ")
            strSQL.AppendLine("D12.DATA_NO =D11.DATA_NO AND ")
            strSQL.AppendLine("D12.KAISYA_CD = D11.KAISYA_CD ")
            strSQL.AppendLine("--請求先残高ﾏｽﾀ ")
            strSQL.AppendLine("LEFT JOIN M63_SEQSK_ZAN AS M63 ON ")
            strSQL.AppendLine("M63.SEQSK_CD = D11.SEQSK_CD AND ")
            strSQL.AppendLine("M63.KAISYA_CD = D11.KAISYA_CD ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine("D11.SIME_YMD > ST_SEZN_YMD AND ")
            strSQL.AppendLine("D11.KENSYU_DATA_NO <> 0 AND ")
            strSQL.AppendLine("D11.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQL.AppendLine(") AS D12 ON ")
            strSQL.AppendLine("D12.KENSYU_DATA_NO = WK.KENSYU_DATA_NO ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine("D12.KENSYU_DATA_NO IS NOT NULL ")
            If gcnnMain.RunSql(strSQL.ToString) <> 0 Then
                PO_ErrMsg = "ワークの削除に失敗しました"
                Exit Try
            End If

            MakeWKJyuKensyuData = C_OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        End Try
    End Function

End Module
