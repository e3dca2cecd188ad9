' Keeps the purchase-data side tables in step with one purchase data number through SQL statements
' that run via m_Com01.RunSql. One method copies every body row of the data number into the body
' log table. Two methods build the supplier totals tables from the header, body and C06_DENKU
' tables as grouped INSERT ... SELECT statements. The delete methods remove cleared-purchase rows
' or a flag-chosen subset of the totals rows. Each method returns 0 on success and -255 otherwise,
' with the reason in PO_ErrMsg.
Option Strict Off
Option Explicit On

Imports FKCom.Settei
Imports FKCom.Ui
Imports FKCom.DB
Imports FKCom.Validation
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread
Imports FarPoint.Win
Imports System.Reflection
Imports FKCom
Imports FKCom.Util

Partial Public Class CLS_D31_Sir


    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '関数名 : Insert_DR32_SIR_BD_LOG_All
    '機能   : D32_SIR_BD_LOGにデータ追加（仕入う履歴データボディ 該当データ１件全財産）
    '引数　 : PI_KaisyaCd => 画面上で入力された会社コード
    '      : PI_DataNo => 仕入データNo
    '       : PI_LogKbn => ログ区分 
    '      : PI_MntYmd => メンテナンス日時
    '       : PO_ErrMsg => エラーメッセージ
    '返り値 : 0=正常終了, 0以外=異常終了
    '備考   : 
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Function Insert_DR32_SIR_BD_LOG_All(ByVal PI_KaisyaCd As String, ByVal PI_DataNo As Integer, ByVal PI_LogKbn As FKDef.genmLogKbn, ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        ' The function name is preset to -255, so every Exit Try path, including the Catch,
        ' returns -255. Only the success path reaches Return 0.
        Insert_DR32_SIR_BD_LOG_All = -255
        Dim ret As Com01Def.Com01Err
        Dim strSQL As New System.Text.StringBuilder
        Dim intCount As Integer

        Try
            ' PO_ErrMsg is cleared first, so a caller that gets 0 back always sees an empty
            ' message.
            PO_ErrMsg = ""

            'SQL文の編集(INSERT処理)
            strSQL.Length = 0
            ' The INSERT column list and the SELECT list below are matched by position, not by
            ' name. A column added or moved in one list must be added or moved in the other at the
            ' same place, or values land in the wrong columns.
            strSQL.AppendLine("INSERT INTO DR32_SIR_BD_LOG (")
            strSQL.AppendLine(" KAISYA_CD, ")         '会社コード
            strSQL.AppendLine(" DATA_NO, ")           '仕入データNo
            strSQL.AppendLine(" MEI_SEQ, ")           '明細SEQ
            strSQL.AppendLine(" LINE_NO, ")           '行№
            strSQL.AppendLine(" GYO_SYU_FL, ")        '行種フラグ
            strSQL.AppendLine(" DENKU_CD, ")          '伝区コード
            strSQL.AppendLine(" JDATA_NO, ")          '受注データNo
            strSQL.AppendLine(" JYU_NO, ")            '受注№
            strSQL.AppendLine(" JMEI_SEQ, ")          '受注明細SEQ
            strSQL.AppendLine(" HDATA_NO, ")          '倉入データNo
            strSQL.AppendLine(" HTU_NO, ")            '倉入通つ№
            strSQL.AppendLine(" HMEI_SEQ, ")          '倉入明細SEQ
            strSQL.AppendLine(" SOUKO_CD, ")          '倉庫コード
            strSQL.AppendLine(" HIN_CD, ")            '商品コード
            strSQL.AppendLine(" HIN_NM1, ")           '品名1
            strSQL.AppendLine(" KIKAKU, ")            '規格
            strSQL.AppendLine(" HIN_SYU_CD, ")        '品種コード
            strSQL.AppendLine(" KAZEI_CD, ")          '課税区分
            strSQL.AppendLine(" ZEIRIT, ")            '税率
            strSQL.AppendLine(" SUR, ")               '数量
            strSQL.AppendLine(" TANI_NM, ")           '単位名称
            strSQL.AppendLine(" TANKA, ")             '単価
            strSQL.AppendLine(" TANKA_ZEIOFF, ")      '単価税抜
            strSQL.AppendLine(" KIN, ")               '金額
            strSQL.AppendLine(" ZEIOFF, ")            '税抜額
            strSQL.AppendLine(" ZEI, ")               '税額
            strSQL.AppendLine(" IKKATUZEI, ")         '一括税額
            strSQL.AppendLine(" KAIK_IKKATUZEI, ")    '解約一括税額
            strSQL.AppendLine(" MIHA_IKKATUZEI, ")    '未払一括税額
            strSQL.AppendLine(" SYUKKA_DATA_NO, ")    '出荷データNo
            strSQL.AppendLine(" URI_DATA_NO, ")       '売上データNo
            strSQL.AppendLine(" URI_MEI_SEQ, ")       '売上明細SEQ
            strSQL.AppendLine(" KENSYU_DATA_NO, ")    '検収データNo
            strSQL.AppendLine(" KENSYU_MEI_SEQ, ")    '検収明細SEQ
            strSQL.AppendLine(" SIME_YMD_AUTO, ")     '締日付自動転記
            strSQL.AppendLine(" TUKISU, ")            '月数
            strSQL.AppendLine(" NISSU, ")             '日数
            strSQL.AppendLine(" KIKAN_FROM, ")        '期間自
            strSQL.AppendLine(" KIKAN_TO, ")          '期間至
            strSQL.AppendLine(" BIKOU, ")             '備考
            strSQL.AppendLine(" CHECK_MK, ")          'チェックマーク
            strSQL.AppendLine(" MNT_PG_ID, ")         'メンテナンスPGID
            strSQL.AppendLine(" MNT_PC_NM, ")         'メンテナンスPC名
            strSQL.AppendLine(" TRK_YMD, ")           '登録日時
            strSQL.AppendLine(" MNT_YMD, ")           'メンテナンス日時
            strSQL.AppendLine(" CHG_YMD, ")           '変更日時
            strSQL.AppendLine(" INPMAN, ")            '入力担当者
            strSQL.AppendLine(" CNTER ")              '関数担当者
            strSQL.AppendLine(") ")

            ' A single INSERT ... SELECT copies every D32_SIR_BD row of the data number. No loop
            ' runs in VB, so the log gets as many rows as the body has.
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" SB.KAISYA_CD, ")         '会社コード
            strSQL.AppendLine(" SB.DATA_NO, ")           '仕入データNo
            strSQL.AppendLine(" SB.MEI_SEQ, ")           '明細SEQ
            strSQL.AppendLine(" SB.LINE_NO, ")           '行№
            strSQL.AppendLine(" SB.GYO_SYU_FL, ")        '行種フラグ
            strSQL.AppendLine(" SB.DENKU_CD, ")          '伝区コード
            strSQL.AppendLine(" SB.JDATA_NO, ")          '受注データNo
            strSQL.AppendLine(" SB.JYU_NO, ")            '受注№
            strSQL.AppendLine(" SB.JMEI_SEQ, ")          '受注明細SEQ
            strSQL.AppendLine(" SB.HDATA_NO, ")          '倉入データNo
            strSQL.AppendLine(" SB.HTU_NO, ")            '倉入通つ№
            strSQL.AppendLine(" SB.HMEI_SEQ, ")          '倉入明細SEQ
            strSQL.AppendLine(" SB.SOUKO_CD, ")          '倉庫コード
            strSQL.AppendLine(" SB.HIN_CD, ")            '商品コード
            strSQL.AppendLine(" SB.HIN_NM1, ")           '品名1
            strSQL.AppendLine(" SB.KIKAKU, ")            '規格
            strSQL.AppendLine(" SB.HIN_SYU_CD, ")        '品種コード
            strSQL.AppendLine(" SB.KAZEI_CD, ")          '課税区分
            strSQL.AppendLine(" SB.ZEIRIT, ")            '税率
            strSQL.AppendLine(" SB.SUR, ")               '数量
            strSQL.AppendLine(" SB.TANI_NM, ")           '単位名称
            strSQL.AppendLine(" SB.TANKA, ")             '単価
            strSQL.AppendLine(" SB.TANKA_ZEIOFF, ")      '単価税抜
            strSQL.AppendLine(" SB.KIN, ")               '金額
            strSQL.AppendLine(" SB.ZEIOFF, ")            '税抜額
            strSQL.AppendLine(" SB.ZEI, ")               '税額
            strSQL.AppendLine(" SB.IKKATUZEI, ")         '一括税額
            strSQL.AppendLine(" SB.KAIK_IKKATUZEI, ")    '解約一括税額
            strSQL.AppendLine(" SB.MIHA_IKKATUZEI, ")    '未払一括税額
            strSQL.AppendLine(" SB.SYUKKA_DATA_NO, ")    '出荷データNo
            strSQL.AppendLine(" SB.URI_DATA_NO, ")       '売上データNo
            strSQL.AppendLine(" SB.URI_MEI_SEQ, ")       '売上明細SEQ
            strSQL.AppendLine(" SB.KENSYU_DATA_NO, ")    '検収データNo
            strSQL.AppendLine(" SB.KENSYU_MEI_SEQ, ")    '検収明細SEQ
            strSQL.AppendLine(" SB.SIME_YMD_AUTO, ")     '締日付自動転記
            strSQL.AppendLine(" SB.TUKISU, ")            '月数
            strSQL.AppendLine(" SB.NISSU, ")             '日数
            strSQL.AppendLine(" SB.KIKAN_FROM, ")        '期間自
            strSQL.AppendLine(" SB.KIKAN_TO, ")          '期間至
            strSQL.AppendLine(" SB.BIKOU, ")             '備考
            strSQL.AppendLine(" SB.CHECK_MK, ")          'チェックマーク
            strSQL.AppendLine(" SB.MNT_PG_ID, ")         'メンテナンスPGID
            strSQL.AppendLine(" SB.MNT_PC_NM, ")         'メンテナンスPC名
            strSQL.AppendLine(" SB.TRK_YMD, ")           '登録日時
            ' MNT_YMD is not copied from the body row. It gets PI_MntYmd, with single quotes
            ' doubled so that the value stays inside one SQL string literal. Every row logged by
            ' one call therefore carries the same timestamp.
            strSQL.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "', ")             'メンテナンス日時
            ' CHG_YMD receives the same PI_MntYmd value, so MNT_YMD and CHG_YMD are equal on each
            ' log row.
            strSQL.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "', ")             '変更日時
            ' 削除の場合
            If PI_LogKbn = FKDef.genmLogKbn.Delete Then
                strSQL.AppendLine(" '" & Replace(FK01.gstrInpMan, "'", "''") & "', ")      '入力担当者
            Else
                strSQL.AppendLine(" SB.INPMAN, ")                      '入力担当者
            End If
            ' CNTER is the last select item, so it has no trailing comma before FROM.
            strSQL.AppendLine(" SB.CNTER ")              '関数担当者

            strSQL.AppendLine("FROM ")
            ' The rows come from the live body table, so this log has to be written while the body
            ' rows still hold the values to be kept. Once the body rows of the data number are
            ' deleted, the statement finds nothing to copy.
            strSQL.AppendLine(" D32_SIR_BD AS SB ")

            '条件指定部
            strSQL.AppendLine("WHERE ")
            ' The integer data number is concatenated without quotes. The company code is quoted
            ' with doubled quotes, matching the header's key pair.
            strSQL.AppendLine(" SB.DATA_NO = " & PI_DataNo & " AND ")      '仕入データNo
            strSQL.AppendLine(" SB.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")    '会社コード

            ' intCount is never examined, so the outcome depends only on ret. No check here treats
            ' an empty body as an error.
            ret = m_Com01.RunSql(strSQL.ToString, intCount)
            ' PrKeyErr means the database rejected a row whose key already exists in the log. The
            ' message marks all line SEQs because the whole data number is copied in one
            ' statement.
            If ret = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf &
                            "(仕入履歴データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                Exit Try
            ElseIf ret = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" & vbCrLf &
                            "(仕入履歴データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                Exit Try
            ElseIf ret <> Com01Def.Com01Err.NoErr Then
                PO_ErrMsg = "仕入履歴データボディの追加に失敗しました。" & vbCrLf &
                            "(仕入履歴データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                Exit Try
            End If

            Return 0

        Catch ex As Exception
            ' Frame 0 of a StackTrace built here is the current method. The message therefore ends
            ' with this class and method name after the exception text, and the function still
            ' returns -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetMethod.Name
            Exit Try
        End Try
    End Function


    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '関数名 : Delete_D36_SIR_KESI
    '機能   : D36_SIR_KESIの削除(会社コード, 仕入データNoをキーとして仕入消込データの更新を行う)
    '引数　 : PI_KaisyaCd => 画面上で入力された会社コード
    '       : PI_SirDataNo => 画面上で入力された仕入データＮｏ
    '       : PI_SirMeiSeq => 画面上で入力された仕入明細ＳＥＱ
    '       : PO_ErrMsg => エラーメッセージ
    '返り値 : 0=正常終了, 0以外=異常終了
    '備考   : 
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Function Delete_D36_SIR_KESI(ByVal PI_KaisyaCd As String, ByVal PI_SirDataNo As Integer, ByRef PO_ErrMsg As String, Optional ByVal PI_SirMeiSeq As Integer = -1) As Integer
        ' This is the same -255 default as above. A failure in the lock or generic branches, or an
        ' exception, leaves it as the return value.
        Delete_D36_SIR_KESI = -255
        Dim ret As Com01Def.Com01Err

        Try
            PO_ErrMsg = ""
            Dim strSQL As String
            strSQL = ""
            ' The DELETE removes cleared-purchase rows by company and data number. The affected
            ' count is not read, so deleting zero rows is still reported as success.
            strSQL &= "DELETE FROM D36_SIR_KESI "
            strSQL &= "WHERE "
            strSQL &= " DATA_NO = " & PI_SirDataNo & " AND "
            ' -1 is the optional default and stands for all lines of the data number. Any other
            ' value, including 0, adds a MEI_SEQ condition and deletes only that line.
            If PI_SirMeiSeq <> -1 Then
                strSQL &= " MEI_SEQ = " & PI_SirMeiSeq & " AND "
            End If
            ' KAISYA_CD comes last in every branch, so the trailing AND left by the earlier
            ' conditions always has a condition after it.
            strSQL &= " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "
            Dim intCount As Integer

            ret = m_Com01.RunSql(strSQL, intCount)

            ' The lock message and the generic message both name the data number. They add either
            ' the specific SEQ or "all" depending on the same -1 test used to build the SQL.
            If ret = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。"
                If PI_SirMeiSeq <> -1 Then
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(仕入消込データ　仕入データNo[" & PI_SirDataNo & "]　仕入明細SEQ[" & PI_SirMeiSeq & "])"
                Else
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(仕入消込データ　仕入データNo[" & PI_SirDataNo & "]　仕入明細SEQ[全て])"
                End If
                Exit Try
            ElseIf ret <> Com01Def.Com01Err.NoErr Then
                PO_ErrMsg = "仕入消込データの更新に失敗しました。"
                If PI_SirMeiSeq <> -1 Then
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(仕入消込データ　仕入データNo[" & PI_SirDataNo & "]　仕入明細SEQ[" & PI_SirMeiSeq & "])"
                Else
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(仕入消込データ　仕入データNo[" & PI_SirDataNo & "]　仕入明細SEQ[全て])"
                End If
                Exit Try

            End If

            Return 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
            Exit Try
        End Try
    End Function

    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '関数名 : Insert_R21_SIRSHA
    '機能   : R21_SIRSHAの追加(会社コード, 仕入データNoをキーとして仕入先仕入支払累計の作成を行う)
    '引数　 : PI_KaisyaCd => 画面上で入力された会社コード
    '       : PI_DataNo => 仕入データNo
    '       : PI_MntYmd => メンテナンス日時
    '       : PO_ErrMsg => エラーメッセージ
    '返り値 : 0=正常終了, 0以外=異常終了
    '備考   : 
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Function Insert_R21_SIRSHA(ByVal PI_KaisyaCd As String, ByVal PI_DataNo As Integer,
                                       ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        ' This inserts grouped supplier totals rows for one data number, split into a cancellation
        ' part and an unpaid part by slip category code.
        Insert_R21_SIRSHA = -255
        Dim ret As Com01Def.Com01Err
        Dim strSQL As New System.Text.StringBuilder
        Dim intCount As Integer

        Try
            PO_ErrMsg = ""

            'SQL文の編集(INSERT処理)
            strSQL.Length = 0
            ' As in the log insert, the column list and select list pair by position: 25 columns
            ' each, from KAISYA_CD through INPMAN.
            strSQL.AppendLine("INSERT INTO R21_SIRSHA (")
            strSQL.AppendLine(" KAISYA_CD, ")       '会社コード
            strSQL.AppendLine(" SIHSK_CD, ")        '仕入先コード
            strSQL.AppendLine(" SIRSK_CD, ")        '仕入先コードワーク
            strSQL.AppendLine(" SETL_YMD, ")        '決済日付
            strSQL.AppendLine(" MON_SIMYMD, ")      '月次締日付
            strSQL.AppendLine(" DEN_YMD, ")         '伝票日付
            strSQL.AppendLine(" JIGYOU_CD, ")       '事業コード
            strSQL.AppendLine(" DEN_BNR_CD, ")      '伝票分類区分コード
            strSQL.AppendLine(" DATA_NO, ")         '仕入データNO
            strSQL.AppendLine(" DENKU_CD, ")        '伝区コード
            strSQL.AppendLine(" KAZEI_CD, ")        '課税区分コード
            strSQL.AppendLine(" ZEIRIT, ")          '税率
            strSQL.AppendLine(" ZEIOFF, ")          '税抜額
            strSQL.AppendLine(" ZEI, ")             '税額
            strSQL.AppendLine(" IKKATUZEI, ")       '一括税額
            strSQL.AppendLine(" KAIK_ZEIOFF, ")     '解約税抜額
            strSQL.AppendLine(" KAIK_ZEI, ")        '解約税額
            strSQL.AppendLine(" KAIK_IKKATUZEI, ")  '解約一括税額
            strSQL.AppendLine(" MIHA_ZEIOFF, ")     '未払税抜額
            strSQL.AppendLine(" MIHA_ZEI, ")        '未払税額
            strSQL.AppendLine(" MIHA_IKKATUZEI, ")  '未払一括税額
            strSQL.AppendLine(" KEIJO_FL, ")        '消込済み計上済仕入完了フラグ
            strSQL.AppendLine(" TRK_YMD, ")         '登録日時
            strSQL.AppendLine(" MNT_YMD, ")         '更新日時
            strSQL.AppendLine(" INPMAN ")           '入力担当者
            strSQL.AppendLine(") ")

            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" SH.KAISYA_CD, ")            '会社コード
            strSQL.AppendLine(" SH.SIHSK_CD, ")             '仕入先コード
            strSQL.AppendLine(" SH.SIRSK_CD, ")             '仕入先コードワーク
            strSQL.AppendLine(" SH.SETL_YMD, ")             '決済日付
            strSQL.AppendLine(" SH.MON_SIMYMD, ")           '月次締日付
            strSQL.AppendLine(" SH.DEN_YMD, ")              '伝票日付
            strSQL.AppendLine(" SH.JIGYOU_CD, ")            '事業コード
            ' DEN_BNR_CD is the first character of the slip category code. It is legal in the
            ' grouped select because SB.DENKU_CD is in the GROUP BY, so the expression is constant
            ' within each group.
            strSQL.AppendLine(" LEFT(SB.DENKU_CD, 1) AS DEN_BNR_CD, ")   '伝票分類区分コード
            strSQL.AppendLine(" SH.DATA_NO, ")              '仕入データNO
            strSQL.AppendLine(" SB.DENKU_CD, ")             '伝区コード
            strSQL.AppendLine(" SB.KAZEI_CD, ")             '課税区分コード
            strSQL.AppendLine(" SB.ZEIRIT, ")               '税率
            ' Each amount is the group's sum multiplied by the code's KAIK_FUGO. For example, body
            ' ZEIOFF values 600 and 400 with KAIK_FUGO -1 store ZEIOFF -1000.
            strSQL.AppendLine(" (SUM(SB.ZEIOFF) * DK.KAIK_FUGO) AS ZEIOFF, ")                   '税抜額
            strSQL.AppendLine(" (SUM(SB.ZEI) * DK.KAIK_FUGO) AS ZEI, ")                         '税額
            strSQL.AppendLine(" (SUM(SB.IKKATUZEI) * DK.KAIK_FUGO) AS IKKATUZEI, ")             '一括税額
            ' For code '114' the tax-exclusive amount goes wholly to the unpaid side (MIHA_ZEIOFF)
            ' and KAIK_ZEIOFF is 0. For any other code it goes to KAIK_ZEIOFF.
            strSQL.AppendLine(" (CASE ")
            strSQL.AppendLine("   WHEN SB.DENKU_CD = '114' ")
            strSQL.AppendLine("    THEN 0 ")
            strSQL.AppendLine("   ELSE ")
            strSQL.AppendLine("    SUM(SB.ZEIOFF) * DK.KAIK_FUGO ")
            strSQL.AppendLine("  END) AS KAIK_ZEIOFF, ")                                                                  '解約税抜額
            ' The tax column uses a wider test than the tax-exclusive one. Example: code '997'
            ' with SUM(ZEIOFF)=500, SUM(ZEI)=50 and KAIK_FUGO 1 gives KAIK_ZEIOFF 500 and KAIK_ZEI
            ' 0, while MIHA_ZEIOFF is 0 and MIHA_ZEI is 50.
            strSQL.AppendLine(" (CASE ")
            strSQL.AppendLine("   WHEN SB.DENKU_CD IN('114' , '997') ")
            strSQL.AppendLine("    THEN 0 ")
            strSQL.AppendLine("   ELSE ")
            strSQL.AppendLine("    SUM(SB.ZEI) * DK.KAIK_FUGO ")
            strSQL.AppendLine("  END) AS KAIK_ZEI, ")                                                                     '解約税額
            ' The lump-sum tax columns are not split by CASE. They copy the body's own
            ' KAIK_IKKATUZEI and MIHA_IKKATUZEI sums times KAIK_FUGO.
            strSQL.AppendLine(" (SUM(SB.KAIK_IKKATUZEI) * DK.KAIK_FUGO) AS KAIK_IKKATUZEI, ")   '解約一括税額
            ' MIHA_ZEIOFF mirrors KAIK_ZEIOFF. For each group exactly one of the two holds the
            ' signed sum and the other is 0, so together they equal ZEIOFF.
            strSQL.AppendLine(" (CASE ")
            strSQL.AppendLine("   WHEN SB.DENKU_CD = '114' ")
            strSQL.AppendLine("    THEN SUM(SB.ZEIOFF) * DK.KAIK_FUGO ")
            strSQL.AppendLine("   ELSE ")
            strSQL.AppendLine("    0 ")
            strSQL.AppendLine("  END) AS MIHA_ZEIOFF, ")                                                                  '未払税抜額
            ' MIHA_ZEI mirrors KAIK_ZEI with the same code list, so KAIK_ZEI plus MIHA_ZEI equals
            ' ZEI for every group.
            strSQL.AppendLine(" (CASE ")
            strSQL.AppendLine("   WHEN SB.DENKU_CD IN('114' , '997') ")
            strSQL.AppendLine("    THEN SUM(SB.ZEI) * DK.KAIK_FUGO ")
            strSQL.AppendLine("   ELSE ")
            strSQL.AppendLine("    0 ")
            strSQL.AppendLine("  END) AS MIHA_ZEI, ")                                                                     '未払税額
            strSQL.AppendLine(" (SUM(SB.MIHA_IKKATUZEI) * DK.KAIK_FUGO) AS MIHA_IKKATUZEI, ")  '未払一括税額
            strSQL.AppendLine(" SH.KEIJO_FL, ")             '消込済み計上済仕入完了フラグ
            ' The registration and update timestamps both take PI_MntYmd. They are not copied from
            ' the header or body.
            strSQL.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "' AS TRK_YMD, ")      '登録日時
            strSQL.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "' AS MNT_YMD, ")      '更新日時
            ' INPMAN is always the current operator here, unlike the body log, which keeps the
            ' body's value except on delete.
            strSQL.AppendLine(" '" & Replace(FK01.gstrInpMan, "'", "''") & "' AS INPMAN ")  '入力担当者

            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D31_SIR_HD AS SH ")
            ' Both joins are inner joins. A header with no body rows produces no totals rows, and
            ' a body line whose code has no C06_DENKU row for the same company is left out of the
            ' totals.
            strSQL.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
            strSQL.AppendLine("  (SH.KAISYA_CD = SB.KAISYA_CD AND ")
            strSQL.AppendLine("   SH.DATA_NO = SB.DATA_NO) ")
            strSQL.AppendLine(" INNER JOIN C06_DENKU AS DK ON ")
            strSQL.AppendLine("  (SB.KAISYA_CD = DK.KAISYA_CD AND ")
            strSQL.AppendLine("   SB.DENKU_CD = DK.DENKU_CD) ")

            '条件指定部
            strSQL.AppendLine("WHERE ")
            ' Codes whose KAIK_FUGO is 0 are filtered out before grouping, so they never create
            ' zero-amount rows.
            strSQL.AppendLine(" DK.KAIK_FUGO <> 0 AND ")
            strSQL.AppendLine(" SH.DATA_NO = " & PI_DataNo & " AND ")      '仕入データNo
            strSQL.AppendLine(" SH.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")    '会社コード

            ' One row is written per distinct combination of the grouped columns. For example,
            ' three body lines with codes A, A and B at one tax class and rate produce two rows,
            ' with A's amounts summed.
            strSQL.AppendLine("GROUP BY ")
            strSQL.AppendLine(" SH.KAISYA_CD, ")    '会社コード
            strSQL.AppendLine(" SH.SIHSK_CD, ")     '仕入先コード
            strSQL.AppendLine(" SH.SIRSK_CD, ")     '仕入先コードワーク
            strSQL.AppendLine(" SH.SETL_YMD, ")     '決済日付
            strSQL.AppendLine(" SH.MON_SIMYMD, ")   '月次締日付
            strSQL.AppendLine(" SH.DEN_YMD, ")      '伝票日付
            strSQL.AppendLine(" SH.JIGYOU_CD, ")    '事業コード
            strSQL.AppendLine(" SH.DATA_NO, ")      '仕入データNO
            strSQL.AppendLine(" SB.DENKU_CD, ")     '伝区コード
            strSQL.AppendLine(" SB.KAZEI_CD, ")     '課税区分コード
            strSQL.AppendLine(" SB.ZEIRIT, ")       '税率
            ' KAIK_FUGO must be grouped because it multiplies the sums outside any aggregate.
            strSQL.AppendLine(" DK.KAIK_FUGO, ")    '解約符号
            strSQL.AppendLine(" SH.KEIJO_FL ")      '消込済み計上済仕入完了フラグ

            ' intCount is ignored. If every line is filtered out by KAIK_FUGO or the joins, the
            ' result rests only on what RunSql returns for ret.
            ret = m_Com01.RunSql(strSQL.ToString, intCount)

            ' PrKeyErr means an existing R21_SIRSHA row already holds a key this insert produces.
            ' Any rows a repeat insert would recreate must be removed first.
            If ret = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf _
                        & "(仕入先仕入支払累計　仕入データNo[" & PI_DataNo & "])"
                Exit Try
            ElseIf ret = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" & vbCrLf _
                        & "(仕入先仕入支払累計　仕入データNo[" & PI_DataNo & "])"
                Exit Try
            ElseIf ret <> Com01Def.Com01Err.NoErr Then
                PO_ErrMsg = "仕入先仕入支払累計の追加に失敗しました。" & vbCrLf _
                        & "(仕入先仕入支払累計　仕入データNo[" & PI_DataNo & "])"
                Exit Try
            End If

            Return 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                    st.GetMethod.ReflectedType.ToString & vbCrLf &
                    st.GetMethod.Name
            Exit Try
        End Try
    End Function

    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '関数名 : Delete_R21_SIRSHA
    '機能   : R21_SIRSHAの削除(会社コード, 仕入データNoをキーとして仕入先仕入支払累計の更新を行う)
    '引数　 : PI_KaisyaCd => 画面上で入力された会社コード
    '       : PI_DataNo => 画面上で入力された仕入データＮｏ
    '       : PI_IsIkkatuZei => 一括税判定
    '       : PO_ErrMsg => エラーメッセージ
    '返り値 : 0=正常終了, 0以外=異常終了
    '備考   : 
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Function Delete_R21_SIRSHA(ByVal PI_KaisyaCd As String, ByVal PI_DataNo As Integer, ByVal PI_IsIkkatuZei As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' This removes only the subset of R21_SIRSHA rows chosen by PI_IsIkkatuZei, not every row
        ' of the data number. It therefore does not undo a full Insert_R21_SIRSHA by itself.
        Delete_R21_SIRSHA = -255
        Dim ret As Com01Def.Com01Err

        Try
            PO_ErrMsg = ""
            Dim strSQL As String
            strSQL = ""
            strSQL &= "DELETE FROM R21_SIRSHA "
            strSQL &= "WHERE "
            strSQL &= " DATA_NO = " & PI_DataNo & " AND "
            ' When True, only rows with DEN_BNR_CD '9' and codes '995' or '997' go. For rows
            ' written by Insert_R21_SIRSHA, DEN_BNR_CD is the first character of DENKU_CD, so
            ' these codes already meet the '9' test.
            If PI_IsIkkatuZei = True Then
                strSQL &= " ((DEN_BNR_CD = '9') AND "
                strSQL &= "  (DENKU_CD IN ('995', '997'))) AND "
            Else
                ' The parentheses around the OR are required. Without them, AND binds tighter, so
                ' the DATA_NO and KAISYA_CD conditions would only limit one alternative and the
                ' other would match rows of any data number.
                strSQL &= " ((DEN_BNR_CD = '1') OR "
                strSQL &= "  (DENKU_CD IN ('965', '975'))) AND "
            End If
            strSQL &= " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "
            Dim intCount As Integer

            ret = m_Com01.RunSql(strSQL, intCount)

            ' Only a lock error gets its own message. Every other non-NoErr code is reported as a
            ' generic update failure with the data number.
            If ret = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & vbCrLf & "(仕入先仕入支払累計　仕入データNo[" & PI_DataNo & "])"
                Exit Try
            ElseIf ret <> Com01Def.Com01Err.NoErr Then
                PO_ErrMsg = "仕入先仕入支払累計の更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & vbCrLf & "(仕入先仕入支払累計　仕入データNo[" & PI_DataNo & "])"
                Exit Try
            End If

            Return 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
            Exit Try
        End Try
    End Function

    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '関数名 : Insert_R22_SIHA
    '機能   : R22_SIHAの追加(会社コード, 仕入データNoをキーとして仕入先支払累計の作成を行う)
    '引数　 : PI_KaisyaCd => 画面上で入力された会社コード
    '       : PI_DataNo => 仕入データNo
    '       : PI_MntYmd => メンテナンス日時
    '       : PO_ErrMsg => エラーメッセージ
    '返り値 : 0=正常終了, 0以外=異常終了
    '備考   : 
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Function Insert_R22_SIHA(ByVal PI_KaisyaCd As String, ByVal PI_DataNo As Integer,
                                      ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        ' This builds R22_SIHA rows the same way as Insert_R21_SIRSHA, but with plain string
        ' concatenation.
        Insert_R22_SIHA = -255
        Dim ret As Com01Def.Com01Err

        Try
            PO_ErrMsg = ""
            Dim strSQL As String

            'SQL文の編集(INSERT処理)
            strSQL = ""
            ' Every fragment ends with a space because nothing adds line breaks here, so keywords
            ' and column names would otherwise run together.
            strSQL &= "INSERT INTO R22_SIHA ("
            strSQL &= " KAISYA_CD, "            '会社コード
            strSQL &= " SIHSK_CD, "             '仕入先コード
            strSQL &= " SIRSK_CD, "             '仕入先コードワーク
            strSQL &= " SIH_SIMYMD, "           '仕入締日付
            strSQL &= " JIGYOU_CD, "            '事業コード
            strSQL &= " DEN_BNR_CD, "           '伝票分類区分コード
            strSQL &= " DATA_NO, "              '仕入データNO
            strSQL &= " DENKU_CD, "             '伝区コード
            strSQL &= " KAZEI_CD, "             '課税区分コード
            strSQL &= " ZEIRIT, "               '税率
            strSQL &= " ZEIOFF, "               '税抜額
            strSQL &= " ZEI, "                  '税額
            strSQL &= " IKKATUZEI, "            '一括税額
            strSQL &= " KEIJO_FL, "             '消込済み計上済仕入完了フラグ
            strSQL &= " TRK_YMD, "              '登録日時
            strSQL &= " MNT_YMD, "              '更新日時
            strSQL &= " INPMAN "                '入力担当者
            strSQL &= ") "

            strSQL &= "SELECT "
            strSQL &= " SH.KAISYA_CD, "         '会社コード
            strSQL &= " SH.SIHSK_CD, "          '仕入先コード
            strSQL &= " SH.SIRSK_CD, "          '仕入先コードワーク
            ' The header's SIME_YMD is stored as SIH_SIMYMD. Unlike R21_SIRSHA, this table
            ' receives no settlement, monthly closing or slip date and no cancellation or unpaid
            ' split.
            strSQL &= " SH.SIME_YMD AS SIH_SIMYMD, "          '仕入締日付
            strSQL &= " SH.JIGYOU_CD, "         '事業コード
            strSQL &= " LEFT(SB.DENKU_CD, 1) AS DEN_BNR_CD, " '伝票分類区分コード
            strSQL &= " SH.DATA_NO, "           '仕入データNO
            strSQL &= " SB.DENKU_CD, "          '伝区コード
            strSQL &= " SB.KAZEI_CD, "          '課税区分コード
            strSQL &= " SB.ZEIRIT, "            '税率
            ' The same signed sums are used: each group's total is multiplied by its code's
            ' KAIK_FUGO, so a code with KAIK_FUGO -1 turns a body total of 300 into -300.
            strSQL &= " (SUM(SB.ZEIOFF) * DK.KAIK_FUGO) AS ZEIOFF, "              '税抜額
            strSQL &= " (SUM(SB.ZEI) * DK.KAIK_FUGO) AS ZEI, "                    '税額
            strSQL &= " (SUM(SB.IKKATUZEI) * DK.KAIK_FUGO) AS IKKATUZEI, "        '一括税額
            strSQL &= " SH.KEIJO_FL, "          '消込済み計上済仕入完了フラグ
            strSQL &= " '" & Replace(PI_MntYmd, "'", "''") & "' AS TRK_YMD, "           '登録日時
            strSQL &= " '" & Replace(PI_MntYmd, "'", "''") & "' AS MNT_YMD, "           '更新日時
            strSQL &= " '" & Replace(FK01.gstrInpMan, "'", "''") & "' AS INPMAN "       '入力担当者

            strSQL &= "FROM "
            strSQL &= " D31_SIR_HD AS SH "
            strSQL &= " INNER JOIN D32_SIR_BD AS SB ON "
            strSQL &= "  (SH.KAISYA_CD = SB.KAISYA_CD AND "
            strSQL &= "   SH.DATA_NO = SB.DATA_NO) "
            strSQL &= " INNER JOIN C06_DENKU AS DK ON "
            strSQL &= "  (SB.KAISYA_CD = DK.KAISYA_CD AND "
            strSQL &= "   SB.DENKU_CD = DK.DENKU_CD) "

            '条件指定部
            strSQL &= "WHERE "
            ' The same filters apply: codes with KAIK_FUGO 0 are dropped, and only the given
            ' company and data number are read.
            strSQL &= " DK.KAIK_FUGO <> 0 AND "
            strSQL &= " SH.DATA_NO = " & PI_DataNo & " AND "
            strSQL &= " SH.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            ' GROUP BY must name SH.SIME_YMD itself, not the SIH_SIMYMD alias used in the select
            ' list.
            strSQL &= "GROUP BY "
            strSQL &= " SH.KAISYA_CD, "         '会社コード
            strSQL &= " SH.SIHSK_CD, "          '仕入先コード
            strSQL &= " SH.SIRSK_CD, "          '仕入先コードワーク
            strSQL &= " SH.SIME_YMD, "          '仕入締日付
            strSQL &= " SH.JIGYOU_CD, "         '事業コード
            strSQL &= " SH.DATA_NO, "           '仕入データNO
            strSQL &= " SB.DENKU_CD, "          '伝区コード
            strSQL &= " SB.KAZEI_CD, "          '課税区分コード
            strSQL &= " SB.ZEIRIT, "            '税率
            strSQL &= " DK.KAIK_FUGO, "         '解約符号
            strSQL &= " SH.KEIJO_FL "           '消込済み計上済仕入完了フラグ
            Dim intCount As Integer

            ret = m_Com01.RunSql(strSQL, intCount)

            ' PrKeyErr reports an existing R22_SIHA row that collides with a row this grouped
            ' insert produces.
            If ret = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf &
                      "(仕入先支払累計　仕入データNo[" & PI_DataNo & "])"
                Exit Try
            ElseIf ret = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" & vbCrLf &
                      "(仕入先支払累計　仕入データNo[" & PI_DataNo & "])"
                Exit Try
            ElseIf ret <> Com01Def.Com01Err.NoErr Then
                PO_ErrMsg = "仕入先支払累計の追加に失敗しました。" & vbCrLf &
                      "(仕入先支払累計　仕入データNo[" & PI_DataNo & "])"
                Exit Try
            End If

            Return 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                             st.GetMethod.ReflectedType.ToString & vbCrLf &
                             st.GetMethod.Name
            Exit Try
        End Try
    End Function

    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '関数名 : Delete_R22_SIHA
    '機能   : R22_SIHAの削除(会社コード, 仕入データNoをキーとして仕入先支払累計の更新を行う)
    '引数　 : PI_KaisyaCd => 画面上で入力された会社コード
    '       : PI_DataNo => 画面上で入力された仕入データＮｏ
    '       : PI_IsIkkatuZei => 一括税判定
    '       : PO_ErrMsg => エラーメッセージ
    '返り値 : 0=正常終了, 0以外=異常終了
    '備考   : 
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Function Delete_R22_SIHA(ByVal PI_KaisyaCd As String, ByVal PI_DataNo As Integer, ByVal PI_IsIkkatuZei As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Like Delete_R21_SIRSHA, this deletes only the flag-chosen subset of one data number's
        ' totals rows.
        Delete_R22_SIHA = -255
        Dim ret As Com01Def.Com01Err

        Try
            PO_ErrMsg = ""
            Dim strSQL As String
            strSQL = ""
            strSQL &= "DELETE FROM R22_SIHA "
            strSQL &= "WHERE "
            strSQL &= " DATA_NO = " & PI_DataNo & " AND "
            ' For the lump-sum case this removes only code '995' rows with DEN_BNR_CD '9'. It is
            ' narrower than Delete_R21_SIRSHA, which also removes '997'.
            If PI_IsIkkatuZei = True Then
                strSQL &= " DEN_BNR_CD = '9' AND "
                strSQL &= " DENKU_CD = '995' AND "
            Else
                ' The same parenthesised OR as in Delete_R21_SIRSHA keeps the data number and
                ' company conditions applied to both alternatives.
                strSQL &= " ((DEN_BNR_CD = '1') OR "
                strSQL &= "  (DENKU_CD IN ('965', '975'))) AND "
            End If
            strSQL &= " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "
            Dim intCount As Integer

            ret = m_Com01.RunSql(strSQL, intCount)

            ' A lock error and any other non-NoErr code both leave -255, with a message naming the
            ' data number.
            If ret = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & vbCrLf & "(仕入先支払累計　仕入データNo[" & PI_DataNo & "])"
                Exit Try
            ElseIf ret <> Com01Def.Com01Err.NoErr Then
                PO_ErrMsg = "仕入先支払累計の更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & vbCrLf & "(仕入先支払累計　仕入データNo[" & PI_DataNo & "])"
                Exit Try
            End If

            Return 0

        Catch ex As Exception
            ' As in the other methods, the stack frame adds the class and method name to the
            ' exception text before the -255 return.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
            Exit Try
        End Try
    End Function
End Class
