' Keeps purchase-slip side effects in step with the database and recalculates slip-level
' consumption tax in memory. Insert_R31_SOUKO_HIN copies one purchase slip's stock rows into
' R31_SOUKO_HIN with a single INSERT…SELECT, and Delete_R31_SOUKO_HIN removes them again by slip
' number. Insert_R23_KESAI_YOTEI and the two Delete_R23_KESAI_YOTEI overloads write and clear
' payment-schedule rows. Every database method builds its SQL as text, runs it through
' m_Com01.RunSql, returns 0 on success and otherwise -255 with PO_ErrMsg set.
' SetBdDenpyoZei_SyokeihiNasi totals the body lines by tax rate and tax code through
' AddToTotalByZeirit_SyokeihiNasi, rounds each total in CalcDenpyoZei_SyokeihiNasi, then rewrites
' the tax lines in PO_OneHd.Bd, flagging each with KousinSiji; it runs no SQL itself.
Imports System.Text
Imports MiteRio.FKDef
Imports MiteRio.Com01Def
Imports MiteRio.FKCom1Def

Partial Public Class CLS_D31_Sir

#Region "クラス内変数定義"

#End Region

#Region "DB登録処理"

    ''' <summary>DB登録処理(R31_SOUKO_HIN)</summary>
    ''' <param name="PI_KaisyaCd">[IN]会社コード</param>
    ''' <param name="PI_DataNo">[IN]データNo(仕入データNo)</param>
    ''' <param name="PI_MntYmd">[IN]登録日時</param>
    ''' <param name="PO_ErrMsg">[OUT]エラーメッセージ</param>
    ''' <returns>処理状況(0:正常終了 0以外:異常終了)</returns>
    Private Function Insert_R31_SOUKO_HIN(ByVal PI_KaisyaCd As String, ByVal PI_DataNo As Integer, ByVal PI_MntYmd As String, _
                                          ByRef PO_ErrMsg As String) As Integer

        ' Pessimistic default: every early Exit Function and the Catch path return -255, and only
        ' a full successful run reaches the assignment of 0 at the end.
        Insert_R31_SOUKO_HIN = -255

        Dim errstatus As Com01Err                   'SQL文の実行結果ステータス
        Dim strBUF As New StringBuilder             'SQL文格納変数

        Try

            ' Cleared first so a caller never sees a message left over from an earlier call when
            ' this one succeeds.
            PO_ErrMsg = ""

            strBUF.Length = 0
            strBUF.AppendLine("INSERT INTO R31_SOUKO_HIN (")
            strBUF.AppendLine(" KAISYA_CD, ")                               '会社コード
            strBUF.AppendLine(" SOUKO_CD, ")                                '倉庫コード
            strBUF.AppendLine(" HIN_CD, ")                                  '品コード
            strBUF.AppendLine(" DEN_YMD, ")                                 '伝票年月日
            strBUF.AppendLine(" INOUT_YMD, ")                               '入出力年月日
            strBUF.AppendLine(" DEN_BNR_CD, ")                              '伝票分類コード
            strBUF.AppendLine(" DATA_NO, ")                                 'データNo
            strBUF.AppendLine(" MEI_SEQ, ")                                 '明細通番
            strBUF.AppendLine(" KANRI_NO, ")                                '管理No
            strBUF.AppendLine(" DENKU_CD, ")                                '伝票区分コード
            strBUF.AppendLine(" SUR, ")                                     '数量
            strBUF.AppendLine(" ZEIOFF, ")                                  '税抜き金額
            strBUF.AppendLine(" TANKA_ZEIOFF, ")                            '単価(税抜)
            strBUF.AppendLine(" SIR_LINE_NO, ")                             '仕入行番号
            strBUF.AppendLine(" TRK_YMD, ")                                 '作成日
            strBUF.AppendLine(" MNT_YMD, ")                                 '更新日
            strBUF.AppendLine(" INPMAN ")                                   '入力者名
            strBUF.AppendLine(") ")
            ' INSERT…SELECT creates one R31 row per qualifying body line of the slip in a single
            ' statement, so a slip with no matching lines inserts nothing and still returns
            ' success.
            strBUF.AppendLine("SELECT ")
            strBUF.AppendLine(" D31.KAISYA_CD, ")                           '会社コード
            strBUF.AppendLine(" D32.SOUKO_CD, ")                            '倉庫コード
            strBUF.AppendLine(" D32.HIN_CD, ")                              '品コード
            strBUF.AppendLine(" D31.DEN_YMD, ")                             '伝票年月日
            ' The in/out date falls back to the slip date when HAIT_YMD is blank after trimming;
            ' for example HAIT_YMD of spaces and DEN_YMD 20240105 give INOUT_YMD 20240105, while a
            ' filled HAIT_YMD is copied as is.
            strBUF.AppendLine(" (CASE RTRIM(D31.HAIT_YMD) ")                '入出力年月日
            strBUF.AppendLine("   WHEN '' THEN D31.DEN_YMD ")               ' 廃止日
            strBUF.AppendLine("   ELSE D31.HAIT_YMD ")
            strBUF.AppendLine("  END) AS INOUT_YMD, ")
            ' The slip classification is the first character of the slip-type code, so DENKU_CD
            ' "123" stores "1". Delete_R31_SOUKO_HIN filters on DEN_BNR_CD = '1', so only rows
            ' classified that way are removed by it.
            strBUF.AppendLine(" LEFT(D32.DENKU_CD, 1) AS DEN_BNR_CD, ")     '伝票分類コード
            strBUF.AppendLine(" D31.DATA_NO, ")                             'データNo
            strBUF.AppendLine(" D32.MEI_SEQ, ")                             '明細通番
            ' KIKAKU from the body is written into the KANRI_NO column; the column lists on both
            ' sides are matched by position, not by name.
            strBUF.AppendLine(" D32.KIKAKU, ")                              '管理No
            strBUF.AppendLine(" D32.DENKU_CD, ")                            '伝票区分コード
            ' Quantity and amount are multiplied by both sign columns of the slip-type master, so
            ' SUR 5 with SUR_FUGO -1 and ZAIK_FUGO 1 stores -5. Types whose signs are 0 are
            ' filtered out below rather than stored as zero.
            strBUF.AppendLine(" (D32.SUR * C06.SUR_FUGO * C06.ZAIK_FUGO) AS SUR, ")       '数量
            strBUF.AppendLine(" (D32.RECALC_ZEIOFF * C06.SUR_FUGO * C06.ZAIK_FUGO) AS ZEIOFF, ")       '税抜き金額
            strBUF.AppendLine(" D32.TANKA_ZEIOFF, ")                        '単価(税抜)
            strBUF.AppendLine(" D32.LINE_NO, ")                             '仕入行番号
            strBUF.AppendLine(" '" & EscapeSqlText(PI_MntYmd) & "' AS TRK_YMD, ")          '作成日
            strBUF.AppendLine(" '" & EscapeSqlText(PI_MntYmd) & "' AS MNT_YMD, ")          '更新日
            strBUF.AppendLine(" '" & EscapeSqlText(gstrInpMan) & "' AS INPMAN ")           '入力者名
            strBUF.AppendLine("FROM ")

            strBUF.AppendLine(" D31_SIR_HD AS D31 ")                        '仕入データ〔ヘッダ〕
            ' The body is joined as a derived table that is already restricted to this slip and
            ' company, so the recalculated amount is worked out only for the slip's own lines.
            strBUF.AppendLine(" INNER JOIN ( ")                             '仕入データ〔明細〕
            strBUF.AppendLine("")
            strBUF.AppendLine("/* ↓ 端数処理前の税抜金額を再計算した仕入ボディの結果セット ↓ */ ")
            strBUF.AppendLine("SELECT")
            strBUF.AppendLine(" D32.KAISYA_CD, D32.DATA_NO, D32.SOUKO_CD, D32.HIN_CD, D32.DENKU_CD, ")
            strBUF.AppendLine(" D32.MEI_SEQ, D32.KIKAKU, D32.TANKA_ZEIOFF, D32.LINE_NO, ")
            strBUF.AppendLine(" D32.SUR, ")
            ' The amount is rebuilt from quantity times unit price before any rounding: SUR 3 and
            ' TANKA_ZEIOFF 105 give 315. When either value is 0 the product would be 0, so the
            ' stored ZEIOFF is kept instead.
            strBUF.AppendLine(" (CASE ")
            strBUF.AppendLine("   WHEN ((D32.SUR = 0) OR (D32.TANKA_ZEIOFF = 0)) THEN D32.ZEIOFF ")     '数量・単価いずれかが０の場合、既存税抜金額をセット
            strBUF.AppendLine("   ELSE (D32.SUR * D32.TANKA_ZEIOFF) ")
            strBUF.AppendLine("  END) AS RECALC_ZEIOFF ")
            strBUF.AppendLine("FROM ")
            strBUF.AppendLine(" D32_SIR_BD AS D32 ")
            strBUF.AppendLine("WHERE ")
            ' PI_DataNo is an Integer and is concatenated unquoted; only the string values pass
            ' through EscapeSqlText.
            strBUF.AppendLine(" D32.DATA_NO = " & PI_DataNo & " AND ")
            strBUF.AppendLine(" D32.KAISYA_CD = '" & EscapeSqlText(PI_KaisyaCd) & "' ")
            strBUF.AppendLine("/* ↑ 端数処理前の税抜金額を再計算した仕入ボディの結果セット ↑ */ ")
            strBUF.AppendLine("")
            strBUF.AppendLine(" ) AS D32 ON ")
            strBUF.AppendLine("  (D31.KAISYA_CD = D32.KAISYA_CD AND ")
            strBUF.AppendLine("   D31.DATA_NO = D32.DATA_NO) ")

            ' Inner joins drop body lines whose slip-type code or item code has no master row, so
            ' such lines never reach R31.
            strBUF.AppendLine(" INNER JOIN C06_DENKU AS C06 ON ")           '伝票区分マスタ
            strBUF.AppendLine("  (D32.KAISYA_CD = C06.KAISYA_CD AND ")
            strBUF.AppendLine("   D32.DENKU_CD = C06.DENKU_CD) ")

            ' The item master is joined only so that the stock-needed flag can be tested in the
            ' WHERE clause.
            strBUF.AppendLine(" INNER JOIN M52_HIN AS M52 ON ")             '品マスタ
            strBUF.AppendLine("  (D32.KAISYA_CD = M52.KAISYA_CD AND ")
            strBUF.AppendLine("   D32.HIN_CD = M52.HIN_CD) ")

            strBUF.AppendLine("WHERE ")
            strBUF.AppendLine(" D31.DATA_NO = " & PI_DataNo & " AND ")
            ' Lines with a blank warehouse or item code, such as comment or tax lines, are
            ' excluded.
            strBUF.AppendLine(" RTRIM(D32.SOUKO_CD) <> '' AND ")                '空白でない倉庫コード
            strBUF.AppendLine(" RTRIM(D32.HIN_CD) <> '' AND ")                  '空白でない品コード
            ' A zero sign in either column would zero out quantity and amount in the SELECT list,
            ' so those slip types are skipped altogether.
            strBUF.AppendLine(" C06.SUR_FUGO <> 0 AND ")                        '伝票区分マスタの数量符号が 0 でないもの
            strBUF.AppendLine(" C06.ZAIK_FUGO <> 0 AND ")                       '伝票区分マスタの在庫符号が 0 でないもの
            ' The enum member is concatenated into the SQL text, so the comparison uses its
            ' numeric value.
            strBUF.AppendLine(" M52.ZAIKO_YOUHI = " & genmZaikoYouhi.Need & " AND ")              '品マスタの在庫要否が 1 のもの
            strBUF.AppendLine(" D31.KAISYA_CD = '" & EscapeSqlText(PI_KaisyaCd) & "' ")

            '追加処理
            errstatus = m_Com01.RunSql(strBUF.ToString, 0)
            ' A duplicate primary key and a lock conflict get their own messages; any other
            ' non-success status falls to Case Else. All three leave the return value at -255 and
            ' add the slip number to the message.
            Select Case errstatus
                Case Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(倉庫商品累計　仕入データNo[" & PI_DataNo & "])"
                    Exit Function
                Case Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(倉庫商品累計　仕入データNo[" & PI_DataNo & "])"
                    Exit Function
                Case Com01Err.Success
                    '更新成功
                Case Else
                    PO_ErrMsg = "倉庫商品累計の追加に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(倉庫商品累計　仕入データNo[" & PI_DataNo & "])"
                    Exit Function
            End Select

            ' Reached only when RunSql reported Success.
            Insert_R31_SOUKO_HIN = 0

        Catch ex As Exception

            ' GetFrame(0) is the frame of this method, so the message carries the exception text
            ' followed by the declaring type and this method's name; the return value stays -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                                                       sf.GetMethod().Name

        Finally

        End Try

    End Function

#End Region

#Region "DB削除処理(仕入データ用)"

    ''' <summary>DB削除処理(R31_SOUKO_HIN)</summary>
    ''' <param name="PI_KaisyaCd">[IN]会社コード</param>
    ''' <param name="PI_DataNo">[IN]仕入データNo</param>
    ''' <param name="PO_ErrMsg">[OUT]エラーメッセージ</param>
    ''' <returns>処理状況(0:正常終了 0以外:異常終了)</returns>
    Private Function Delete_R31_SOUKO_HIN(ByVal PI_KaisyaCd As String, ByVal PI_DataNo As Integer, ByRef PO_ErrMsg As String) As Integer

        ' Same contract as the insert: -255 unless the DELETE completes with Success.
        Delete_R31_SOUKO_HIN = -255
        Dim errstatus As Com01Err                   'SQL文の実行結果ステータス
        Dim strSQL As String = ""                   'SQL分格納用

        Try

            PO_ErrMsg = ""

            'SQL文の設定
            strSQL = ""
            ' Removes only rows whose classification is '1' for this slip and company; rows with
            ' another first character of DENKU_CD that share the same DATA_NO are left in place.
            strSQL = strSQL & "DELETE FROM R31_SOUKO_HIN "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " DEN_BNR_CD = '1' AND "                                  '伝票分類コード
            strSQL = strSQL & " DATA_NO = " & PI_DataNo & " AND "                       'データNo
            strSQL = strSQL & " KAISYA_CD = '" & EscapeSqlText(PI_KaisyaCd) & "' "                     '会社コード

            'SQL文の実行
            errstatus = m_Com01.RunSql(strSQL, 0)
            ' Unlike the inserts there is no primary-key case here, so every status other than
            ' Lock or Success produces the generic update-failure message.
            Select Case errstatus
                Case Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(倉庫商品累計　仕入データNo[" & PI_DataNo & "])"
                    Exit Function
                Case Com01Err.Success
                    '更新成功
                Case Else
                    PO_ErrMsg = "倉庫商品累計の更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(倉庫商品累計　仕入データNo[" & PI_DataNo & "])"
                    Exit Function
            End Select

            Delete_R31_SOUKO_HIN = 0

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                                                       sf.GetMethod().Name

        Finally

        End Try

    End Function

#End Region

    ''' <summary>DB登録処理(R23_KESAI_YOTEI)</summary>
    ''' <param name="PI_Struct">[IN/OUT]支払予定データ</param>
    ''' <param name="PI_MntYmd">[IN]登録日時</param>
    ''' <param name="PO_ErrMsg">[OUT]エラーメッセージ</param>
    ''' <returns>処理状況(0:正常終了 0以外:異常終了)</returns>
    Private Function Insert_R23_KESAI_YOTEI(ByRef PI_Struct As typKaisyuYotei, ByVal PI_MntYmd As String, _
                                            ByRef PO_ErrMsg As String) As Integer

        ' PI_Struct is passed ByRef but is only read here; the row is built entirely from its
        ' fields plus the maintenance date and gstrInpMan.
        Insert_R23_KESAI_YOTEI = -255
        Dim errstatus As Com01Err                   'SQL文の実行結果ステータス
        Dim strSQL As String = ""                   'SQL分格納用

        Try

            PO_ErrMsg = ""

            'SQL文の設定
            strSQL = ""
            ' Columns and values are listed in the same order, and the VALUES list must keep that
            ' order because nothing pairs them by name.
            strSQL = strSQL & "INSERT INTO R23_KESAI_YOTEI ("
            strSQL = strSQL & " KAISYA_CD, "                                        '会社コード
            strSQL = strSQL & " SIHSK_CD, "                                         '支払先コード
            strSQL = strSQL & " DATA_NO, "                                          'データNo
            strSQL = strSQL & " SIME_YMD, "                                         '支払締年月日
            strSQL = strSQL & " KAISYU_YMD, "                                       '回収年月日
            strSQL = strSQL & " KAISYU_SYU_FL, "                                    '回収種別フラグ
            strSQL = strSQL & " KAISYU_KIN, "                                       '回収金額
            strSQL = strSQL & " UTI_KAIK_KIN, "                                     '内回収済金額
            strSQL = strSQL & " UTI_MIHA_KIN, "                                     '内回収未金額
            strSQL = strSQL & " TRK_YMD, "                                          '作成日
            strSQL = strSQL & " MNT_YMD, "                                          '更新日
            strSQL = strSQL & " INPMAN "                                            '入力者名
            strSQL = strSQL & ") VALUES ("
            ' String fields are quoted after EscapeSqlText doubles any single quotes.
            strSQL = strSQL & " '" & EscapeSqlText(PI_Struct.KAISYA_CD) & "', "                    '会社コード
            strSQL = strSQL & " '" & EscapeSqlText(PI_Struct.SIHSK_CD) & "', "                     '支払先コード
            strSQL = strSQL & " " & PI_Struct.DATA_NO & ", "                        'データNo
            strSQL = strSQL & " '" & EscapeSqlText(PI_Struct.SIME_YMD) & "', "                     '支払締年月日
            strSQL = strSQL & " '" & EscapeSqlText(PI_Struct.KAISYU_YMD) & "', "                   '回収年月日
            ' Numeric fields are concatenated without quotes through VB string conversion.
            strSQL = strSQL & " " & CStr(PI_Struct.KAISYU_SYU_FL) & ", "            '回収種別フラグ
            strSQL = strSQL & " " & PI_Struct.KAISYU_KIN & ", "                     '回収金額
            strSQL = strSQL & " " & PI_Struct.UTI_KAIK_KIN & ", "                   '内回収済金額
            strSQL = strSQL & " " & PI_Struct.UTI_MIHA_KIN & ", "                   '内回収未金額
            strSQL = strSQL & " '" & EscapeSqlText(PI_MntYmd) & "', "                              '作成日
            strSQL = strSQL & " '" & EscapeSqlText(PI_MntYmd) & "', "                              '更新日
            strSQL = strSQL & " '" & EscapeSqlText(gstrInpMan) & "' "                              '入力者名
            strSQL = strSQL & ")"

            '追加処理
            errstatus = m_Com01.RunSql(strSQL, 0)
            ' The messages for key, lock and other failures all identify the row by payee code,
            ' slip number, closing date and collection date, so the failing row can be found.
            Select Case errstatus
                Case Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(支払予定データ　支払先コード[" & PI_Struct.SIHSK_CD & "]　" & _
                                "仕入データNo[" & PI_Struct.DATA_NO & "]　支払締日[" & PI_Struct.SIME_YMD & "]　" & _
                                 "回収予定日[" & PI_Struct.KAISYU_YMD & "])"
                    Exit Function
                Case Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(支払予定データ　支払先コード[" & PI_Struct.SIHSK_CD & "]　" & _
                                "仕入データNo[" & PI_Struct.DATA_NO & "]　支払締日[" & PI_Struct.SIME_YMD & "]　" & _
                                 "回収予定日[" & PI_Struct.KAISYU_YMD & "])"
                    Exit Function
                Case Com01Err.Success
                    '更新成功
                Case Else
                    PO_ErrMsg = "支払予定データの追加に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(支払予定データ　支払先コード[" & PI_Struct.SIHSK_CD & "]　" & _
                                "仕入データNo[" & PI_Struct.DATA_NO & "]　支払締日[" & PI_Struct.SIME_YMD & "]　" & _
                                 "回収予定日[" & PI_Struct.KAISYU_YMD & "])"
                    Exit Function
            End Select

            Insert_R23_KESAI_YOTEI = 0

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                                                       sf.GetMethod().Name
        Finally

        End Try

    End Function

    ''' <summary>DB削除処理(支払予定データ)</summary>
    ''' <param name="PI_KaisyaCd">[IN]会社コード</param>
    ''' <param name="PI_SihskCd">[IN]支払先コード</param>
    ''' <param name="PI_SimeYmd">[IN]支払締年月日</param>
    ''' <param name="PO_ErrMsg">[OUT]エラーメッセージ</param>
    ''' <returns>処理状況(0:正常終了 0以外:異常終了)</returns>
    Public Function Delete_R23_KESAI_YOTEI(ByVal PI_KaisyaCd As String, ByVal PI_SihskCd As String, ByVal PI_SimeYmd As String, _
                                           ByRef PO_ErrMsg As String) As Integer

        ' Deletes every schedule row for one payee and closing date in the company, whatever its
        ' slip number.
        Delete_R23_KESAI_YOTEI = -255

        Dim errstatus As Com01Err                   'SQL文の実行結果ステータス
        Dim strSQL As String = ""                   'SQL分格納用

        Try

            PO_ErrMsg = ""

            'SQL文の設定
            strSQL = ""
            strSQL = strSQL & "DELETE FROM R23_KESAI_YOTEI "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " SIHSK_CD = '" & EscapeSqlText(PI_SihskCd) & "' AND "               '支払先コード
            ' The closing date is converted by Com06_DDto99 before it is compared, so the stored
            ' SIME_YMD must be in that converted form for rows to match; the error messages show
            ' the unconverted PI_SimeYmd.
            strSQL = strSQL & " SIME_YMD = '" & EscapeSqlText(Com06_DDto99(PI_SimeYmd)) & "' AND " '支払締年月日
            strSQL = strSQL & " KAISYA_CD = '" & EscapeSqlText(PI_KaisyaCd) & "' "                 '会社コード

            'SQL文の実行
            errstatus = m_Com01.RunSql(strSQL, 0)
            ' Deleting zero rows is still Success; only lock and other failure statuses produce a
            ' message.
            Select Case errstatus
                Case Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(支払予定データ　支払先コード[" & PI_SihskCd & "]　支払締日[" & PI_SimeYmd & "])"
                    Exit Function
                Case Com01Err.Success
                    '更新成功
                Case Else
                    PO_ErrMsg = "支払予定データの更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(支払予定データ　支払先コード[" & PI_SihskCd & "]　支払締日[" & PI_SimeYmd & "])"
                    Exit Function
            End Select

            Delete_R23_KESAI_YOTEI = 0

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                                                       sf.GetMethod().Name

        Finally

        End Try

    End Function

    ''' <summary>DB削除処理(支払予定データ 仕入データNoキー)</summary>
    ''' <param name="PI_KaisyaCd">[IN]会社コード</param>
    ''' <param name="PI_DataNo">[IN]仕入データNo</param>
    ''' <param name="PO_ErrMsg">[OUT]エラーメッセージ</param>
    ''' <returns>処理状況(0:正常終了 0以外:異常終了)</returns>
    Public Function Delete_R23_KESAI_YOTEI(ByVal PI_KaisyaCd As String, ByVal PI_DataNo As Integer, _
                                           ByRef PO_ErrMsg As String) As Integer

        ' This overload clears the schedule by purchase slip number instead, removing every row of
        ' that slip in the company.
        Delete_R23_KESAI_YOTEI = -255

        Dim errstatus As Com01Err                   'SQL文の実行結果ステータス
        Dim strSQL As String = ""                   'SQL分格納用

        Try

            PO_ErrMsg = ""

            'SQL文の設定
            strSQL = ""
            ' DATA_NO is numeric and unquoted; the company code is the only quoted value.
            strSQL = strSQL & "DELETE FROM R23_KESAI_YOTEI "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " DATA_NO = " & PI_DataNo & " AND "                   'データNo
            strSQL = strSQL & " KAISYA_CD = '" & EscapeSqlText(PI_KaisyaCd) & "' "                 '会社コード

            'SQL文の実行
            errstatus = m_Com01.RunSql(strSQL, 0)
            Select Case errstatus
                Case Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(支払予定データ　仕入データNo[" & PI_DataNo & "])"
                    Exit Function
                Case Com01Err.Success
                    '更新成功
                Case Else
                    PO_ErrMsg = "支払予定データの更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(支払予定データ　仕入データNo[" & PI_DataNo & "])"
                    Exit Function
            End Select

            Delete_R23_KESAI_YOTEI = 0

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                                                       sf.GetMethod().Name

        Finally

        End Try

    End Function

    ''' <summary>仕入データの一括伝票税再計算処理 (消費税種別=【なし】)</summary>
    ''' <param name="PO_OneHd">[IN/OUT]仕入データ</param>
    ''' <param name="PI_HinSyuCd_Zei">[IN]消費税の品種コード（省略可）</param>
    ''' <param name="PO_ErrMsg">[OUT]エラーメッセージ</param>
    ''' <returns>処理状況( 0:正常終了 0以外:異常終了)</returns>
    ''' <remarks>処理概要：
    '''     指定した仕入データ(消費税種別=【なし】)について、伝票税〔消費税行〕の再計算を行う。
    '''     一括伝票税再計算処理と異なるのは、行番号ベースの内部税行があった場合も、
    '''     再計算した結果を行番号ベースの内部税行にも反映するところ。
    '''     再計算した場合、伝票税〔消費税行〕の各行（被代表）について、消費税行以降の
    '''     仕入データ(ボディ)を物理削除する。</remarks>
    Public Function SetBdDenpyoZei_SyokeihiNasi(ByRef PO_OneHd As gtypSirHd _
                                                , ByRef PO_ErrMsg As String _
                                                , Optional ByVal PI_HinSyuCd_Zei As String = "" _
                                                ) As Integer

        ' Also the result of every GoTo Proc_End, which leaves PO_ErrMsg as set by the helper that
        ' failed.
        SetBdDenpyoZei_SyokeihiNasi = -255

        Dim WK_ZeiBd As New gtypSirBd                       '伝票税行ワーク
        Dim WK_LineNo_Zei As Integer                        '伝票税行に設定する行番号ワーク

        Dim WK_ListZeirit As New List(Of typTotalByZeirit_Sir) '内部計算用ワーク（税率別集計変数）

        Dim WK_MEI_SEQ As Integer = 0                       '仕入データ〔ボディ〕の最大明細通番保持用

        ' Tax lines are numbered from FK01.gunyTAX_LAST_LINE_NO upward; starting one below means
        ' the first assigned tax line gets exactly that number.
        WK_LineNo_Zei = FK01.gunyTAX_LAST_LINE_NO - 1

        Try

            PO_ErrMsg = ""

            '仕入データ(ボディ)の対象行から、最大明細通番を求める

            For i As Integer = 0 To PO_OneHd.Bd.Count - 1
                ' The highest MEI_SEQ over all lines, including deleted and tax lines, seeds the
                ' numbering of new tax lines, so if the maximum is 7 the new lines get 8, 9 and so
                ' on.
                If WK_MEI_SEQ < PO_OneHd.Bd(i).MEI_SEQ Then
                    WK_MEI_SEQ = PO_OneHd.Bd(i).MEI_SEQ
                End If
            Next i

            '消費税処理区分 TAX_PROC_FL のチェック
            '　　[genmTaxProcFl.なし]、または、[genmTaxProcFl.Gaku]のとき処理なしで正常戻り

            Select Case PO_OneHd.TAX_PROC_FL
                ' Processing types Gaku and Nasi return success before anything is totalled, so
                ' PO_OneHd is left unchanged.
                Case genmTaxProcFl.Gaku, genmTaxProcFl.Nasi
                    Return 0
            End Select

            '仕入データ(ボディ)の全行で、内部計算用ワークへの振り分けを行う。

            For i As Integer = 0 To PO_OneHd.Bd.Count - 1

                ' gtypSirBd is copied into a local; only the Bd(i) fields are read in this loop,
                ' so nothing is written back here.
                Dim WK_SiirBd As gtypSirBd = PO_OneHd.Bd(i)

                '伝票税〔消費税行〕に達していない行番号の行を、内部計算用ワークに集計する。
                '　(行番号ベースの内部税行も対象)

                If PO_OneHd.Bd(i).LINE_NO >= FK01.gunyTAX_LAST_LINE_NO Then
                Else
                    ' Lines at or above the tax line range and lines marked for deletion are
                    ' skipped. Each remaining line is added twice, once with its own tax code,
                    ' rate, amount and tax and once with its KihonLine values, and both land in
                    ' the same rate and code buckets.
                    If WK_SiirBd.KousinSiji = enmKouSiji.Del Then
                    Else

                        '■□課税伝票の消費税計算

                        If AddToTotalByZeirit_SyokeihiNasi(WK_ListZeirit _
                                    , WK_SiirBd.KAZEI_CD _
                                    , WK_SiirBd.ZEIRIT _
                                    , WK_SiirBd.ZEIOFF _
                                    , WK_SiirBd.ZEI _
                                    , PO_ErrMsg) < 0 Then GoTo Proc_End

                        '行税額の集計を行う。集計内容は、税率別に、
                        '　「税抜き金額」、「行税額」、「端数処理した消費税額」、「端数額」である。

                        '----------------------------------------------------------------------------
                        '消費税計算基礎部分からの消費税計算　(代表行)
                        '----------------------------------------------------------------------------

                        If AddToTotalByZeirit_SyokeihiNasi(WK_ListZeirit _
                                                            , WK_SiirBd.KihonLine.KAZEI_CD _
                                                            , WK_SiirBd.KihonLine.ZEIRIT _
                                                            , WK_SiirBd.KihonLine.ZEIOFF _
                                                            , WK_SiirBd.KihonLine.ZEI _
                                                            , PO_ErrMsg) < 0 Then GoTo Proc_End

                    End If
                End If

            Next

            '税率別内部計算用ワーク(WK_ListZeirit)に値がセットされていない場合、正常終了する(消費税行追加不要)

            If WK_ListZeirit.Count = 0 Then
                ' No totals means no taxable lines were found, so the method returns without
                ' rounding or touching the tax lines.
                Return 0
            End If

            '仮計算処理
            '　　税率別に「一括伝票税額」と「端数額」を計算する。
            '　　  一括伝票税額　　：端数処理計算
            '　　  端数額          ： 一括伝票税額 － 行税額

            If CalcDenpyoZei_SyokeihiNasi(WK_ListZeirit, _
                                          PO_OneHd.TAX_PROC_FL, _
                                          PO_OneHd.TAX_HSU_FL, _
                                          PO_ErrMsg) < 0 Then GoTo Proc_End

            '端数計算処理　
            '　　仮計算処理終了後の最後の行の「端数額」を取得して端数変換値とする（端数処理前なので換算不要）

            If SetHasuuZei_SyokeihiNasi(WK_ListZeirit, PO_OneHd, PO_ErrMsg) < 0 Then GoTo Proc_End

            '処理区分が外税の場合、以降の処理を行う。それ以外は処理完了。

            If PO_OneHd.TAX_PROC_FL <> genmTaxProcFl.DenSoto Then
                '外税以外の場合
                Return 0
            End If

            '以下　外税の場合の消費税行の更新処理

            'まず、再計算により追加された消費税行を更新する場合の、更新に備えて下処理を行う。
            '　(消費税行〔および対になる内部税行〕を削除対象としておく）ただし、
            '　物理削除は、後段の登録処理で行うこととする

            For i As Integer = 0 To PO_OneHd.Bd.Count - 1
                ' Reached only for DenSoto, since every other processing type has returned after
                ' the rounding and fraction steps. All existing tax-range lines are first flagged
                ' Del; a line that is reused below is switched back to Upd, so only tax lines with
                ' no matching total stay deleted.
                If PO_OneHd.Bd(i).LINE_NO >= FK01.gunyTAX_LAST_LINE_NO Then
                    Dim WK_Bd As gtypSirBd = PO_OneHd.Bd(i)
                    WK_Bd.KousinSiji = enmKouSiji.Del
                    ' gtypSirBd is a Structure, so the modified copy must be stored back into the
                    ' list or the flag change would be lost.
                    PO_OneHd.Bd(i) = WK_Bd
                End If
            Next

            '内部計算用ワーク(WK_ListZeirit)を並べ替えて消費税行領域に格納する。
            Dim wkAryBuf() As typTotalByZeirit_Sir

            ' Sorting by tax code and then by rate fixes the order in which tax lines receive line
            ' numbers, so the same totals always produce the same numbering.
            wkAryBuf = WK_ListZeirit.OrderBy(Function(n) n.KAZEI_CD).ThenBy(Function(n) n.ZEIRIT).ToArray()

            ' Rate-0 totals get no tax line and consume no line number, so the numbers stay
            ' consecutive over the non-zero rates only.
            For i As Integer = 0 To wkAryBuf.Count - 1
                '税率が「0」以外の場合、消費税行を登録
                If wkAryBuf(i).ZEIRIT = 0 Then
                Else

                    '仕入データの課税エリアを検索する。
                    Dim WK_IDX As Integer
                    ' The index is the position in Bd of an existing line with the same tax code,
                    ' and -1 means none; the Else branch takes that line as the base, so its other
                    ' fields are kept and only those set below are overwritten.
                    WK_IDX = FindIndex_SameZeiLine(PO_OneHd, wkAryBuf(i).KAZEI_CD)

                    ' A missing line starts from an initialized structure, so every field not set
                    ' below keeps its Initialize value.
                    If WK_IDX = -1 Then
                        '同一計算区分の伝票税が存在しない場合、

                        '追加処理（消費税行に値をセット）
                        WK_ZeiBd = New gtypSirBd
                        WK_ZeiBd.Initialize()

                        '　明細通番をセットする
                        WK_MEI_SEQ = WK_MEI_SEQ + 1
                        ' Only new lines take a fresh MEI_SEQ; a reused line keeps its existing
                        ' one.
                        WK_ZeiBd.MEI_SEQ = WK_MEI_SEQ

                    Else
                        '同一計算区分の伝票上の課税行が存在する場合

                        '   既存の課税行の値をワークにセットする
                        WK_ZeiBd = PO_OneHd.Bd(WK_IDX)

                    End If

                    '　行番号をセットする（採番した行番号のセット）
                    WK_LineNo_Zei = WK_LineNo_Zei + 1
                    ' Reused lines are renumbered too, so after this loop the tax lines take
                    ' consecutive numbers in the sorted order, whatever numbers they had before.
                    WK_ZeiBd.LINE_NO = WK_LineNo_Zei

                    '伝票区分をセットする

                    Select Case PO_OneHd.GENKAKE_FL
                        ' The slip-type code depends only on whether the slip is a cash or a
                        ' credit transaction; any GENKAKE_FL value other than Cash takes the
                        ' credit code.
                        Case genmGenKakeFl.Cash
                            '現金取引の場合

                            WK_ZeiBd.DENKU_CD = "975"     '現金取引消費税計算なし
                        Case Else
                            '掛取引の場合
                            WK_ZeiBd.DENKU_CD = "965"     '掛取引消費税計算なし
                    End Select

                    '品コードをセットする　(消費税の品コードを設定する）
                    WK_ZeiBd.HIN_CD = FK01.gunyZEI_CD
                    '品名１をセットする
                    WK_ZeiBd.HIN_NM1 = "消費税"
                    '品種コードをセットする
                    WK_ZeiBd.HIN_SYU_CD = PI_HinSyuCd_Zei
                    '課税コードをセットする
                    WK_ZeiBd.KAZEI_CD = wkAryBuf(i).KAZEI_CD
                    '税率をセットする
                    WK_ZeiBd.ZEIRIT = CInt(wkAryBuf(i).ZEIRIT)
                    '一括伝票税額をセットする
                    WK_ZeiBd.IKKATUZEI = wkAryBuf(i).IKKATUZEI
                    '回収一括伝票税額をセットする
                    WK_ZeiBd.KAIK_IKKATUZEI = WK_ZeiBd.IKKATUZEI
                    '未回収一括伝票税額をセットする
                    WK_ZeiBd.MIHA_IKKATUZEI = 0
                    '入力者をセットする
                    WK_ZeiBd.INPMAN = gstrInpMan

                    ' New lines are appended with Add and reused lines replace their entry with
                    ' Upd. Appending during the loop does not disturb the loop, which runs over
                    ' wkAryBuf and not over Bd.
                    If WK_IDX = -1 Then
                        'INSERT用
                        WK_ZeiBd.KousinSiji = enmKouSiji.Add
                        ' Appending adds lines to Bd, but the flagging loop above has already
                        ' finished, so new lines keep the Add flag.
                        PO_OneHd.Bd.Add(WK_ZeiBd)
                    Else
                        'UPDATE用
                        WK_ZeiBd.KousinSiji = enmKouSiji.Upd
                        ' Writing at WK_IDX overwrites the Del flag set earlier on that same line.
                        PO_OneHd.Bd(WK_IDX) = WK_ZeiBd
                    End If

                End If
            Next i

            ' Successful exit for DenSoto; the Proc_End label below is reached only by GoTo after
            ' a helper failed.
            Return 0

' The label sits inside the Try after the Return, so a jump here leaves the Try through the empty
' Finally with the function value still -255.
Proc_End:

        Catch ex As Exception

            ' Exceptions overwrite PO_ErrMsg with the exception text and this method's type and
            ' name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                                                       sf.GetMethod().Name

        Finally

        End Try

    End Function

    ''' <summary>内部計算用ワークへの配分処理(消費税：課税商品部分計算)<br/>
    '''          (全体計算基礎ワーク作成処理)</summary>
    ''' <param name="PO_ListZeirit">[OUT]内部計算用ワーク</param>
    ''' <param name="PI_KazeiCd">[IN]課税コード</param>
    ''' <param name="PI_Zeirit">[IN]税率</param>
    ''' <param name="PI_Zeioff">[IN]税抜金額</param>
    ''' <param name="PI_LineZei">[IN]行税額</param>
    ''' <param name="PO_ErrMsg">[OUT]エラーメッセージ</param>
    ''' <returns>処理状況( 0:正常終了 以外:異常終了)</returns>
    ''' <remarks></remarks>
    Private Function AddToTotalByZeirit_SyokeihiNasi(ByRef PO_ListZeirit As List(Of typTotalByZeirit_Sir) _
                                , ByVal PI_KazeiCd As String _
                                , ByVal PI_Zeirit As Integer _
                                , ByVal PI_Zeioff As Decimal _
                                , ByVal PI_LineZei As Decimal _
                                , ByRef PO_ErrMsg As String _
                                 ) As Integer

        ' PO_ListZeirit is changed in place; the function value only reports success, and an
        ' exception leaves the list as it was before the failing step.
        AddToTotalByZeirit_SyokeihiNasi = -255

        Dim WK_FindIdx As Integer = -1                          '内部計算用配列検索インデックス保持

        Dim WK_typZeirit As New typTotalByZeirit_Sir            '内部計算用自動配列変数ワーク

        Try

            PO_ErrMsg = ""

            ' Linear search for an entry that matches both rate and tax code; two lines with rate
            ' 10 but different tax codes make two separate entries.
            If PO_ListZeirit.Count > 0 Then
                For i As Integer = 0 To PO_ListZeirit.Count - 1
                    If PO_ListZeirit(i).ZEIRIT = PI_Zeirit Then

                        '2013.09.03 条件を追加したモノです。
                        If PO_ListZeirit(i).KAZEI_CD = PI_KazeiCd Then

                            WK_FindIdx = i
                            Exit For
                        End If

                    End If
                Next
            End If

            '消費税項目毎の集計  (項目：税率 課税コード)

            WK_typZeirit = New typTotalByZeirit_Sir

            ' A new key adds an entry that starts from this line's amount and tax, and each later
            ' line with the same key adds to it; for example 1000 and 2000 at the same rate and
            ' code give ZEIOFF 3000.
            If WK_FindIdx = -1 Then
                '検索の結果、該当項目が無かった場合

                WK_typZeirit.Initialize()

                WK_typZeirit.ZEIRIT = PI_Zeirit
                WK_typZeirit.KAZEI_CD = PI_KazeiCd
                WK_typZeirit.ZEIOFF = PI_Zeioff
                WK_typZeirit.ZEI = PI_LineZei

                PO_ListZeirit.Add(WK_typZeirit)

            Else
                '検索の結果、該当項目があった場合

                WK_typZeirit = PO_ListZeirit(WK_FindIdx)

                ' Only the amount and the line tax are summed here; IKKATUZEI and HasuuZei are
                ' filled in later by CalcDenpyoZei_SyokeihiNasi.
                WK_typZeirit.ZEIOFF += PI_Zeioff
                WK_typZeirit.ZEI += PI_LineZei

                ' typTotalByZeirit_Sir is read out as a copy, so the updated value has to be
                ' stored back at the same index.
                PO_ListZeirit(WK_FindIdx) = WK_typZeirit

            End If

            AddToTotalByZeirit_SyokeihiNasi = 0

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                                                       sf.GetMethod().Name

        Finally

        End Try

    End Function

    ''' <summary>税率ごとに仮計算を行う(金額と差額を求める)(消費税計算基礎テーブルに対して)(過去データ対応 消費税：無)</summary>
    ''' <param name="PO_ListZeirit">[OUT]内部計算用ワーク(税率別一括伝票税集計用)</param>
    ''' <param name="PI_TaxProcFl">[IN]消費税処理区分</param>
    ''' <param name="PI_TaxHsuFl">[IN]消費税端数区分</param>
    ''' <param name="PO_ErrMsg">[OUT]エラーメッセージ</param>
    ''' <returns>処理状況( 0:正常終了 0以外:異常終了)</returns>
    ''' <remarks></remarks>
    Private Function CalcDenpyoZei_SyokeihiNasi(ByRef PO_ListZeirit As List(Of typTotalByZeirit_Sir) _
                                                , ByVal PI_TaxProcFl As genmTaxProcFl _
                                                , ByVal PI_TaxHsuFl As genmTaxHsuFl _
                                                , ByRef PO_ErrMsg As String _
                                                ) As Integer

        ' Decimal arithmetic avoids binary rounding error before the fraction rounding step.
        Dim WK_dblZei As Decimal = 0.0
        Dim WK_dblZeiAsa As Decimal = 0.0

        CalcDenpyoZei_SyokeihiNasi = -255

        Try

            PO_ErrMsg = ""

            '※税率ごとに計算する

            For i As Integer = 0 To PO_ListZeirit.Count - 1

                '■仮計算処理

                Dim typWkZeirit As New typTotalByZeirit_Sir

                'ワーク作成
                typWkZeirit = PO_ListZeirit(i)

                '消費税計算処理区分の設定をもとにして端数処理前の消費税計算を行い、仮計算で使用する

                Select Case PI_TaxProcFl
                    ' The tax-inclusive formula takes the tax out of a gross amount: ZEIOFF 1080
                    ' at rate 8 gives 1080*8/108 = 80. Every other processing type, including
                    ' DenSoto, uses the tax-exclusive formula below.
                    Case genmTaxProcFl.DenUti
                        '■内税計算処理
                        WK_dblZei = (typWkZeirit.ZEIOFF * typWkZeirit.ZEIRIT) / (100 + typWkZeirit.ZEIRIT)
                    ' Tax-exclusive: ZEIOFF 1000 at rate 8 gives 1000*8/100 = 80, and 1005 gives
                    ' 80.4 before rounding.
                    Case Else
                        '■外税計算処理
                        WK_dblZei = (typWkZeirit.ZEIOFF * typWkZeirit.ZEIRIT) / 100
                End Select

                '税率別一括伝票税額再計算
                WK_dblZei = COM07_RoundDecimal(WK_dblZei, 0, PI_TaxHsuFl, False)
                ' The rounded slip tax minus the summed line tax is the fraction difference; a
                ' slip tax of 80 against line taxes adding up to 79 gives HasuuZei 1, and the
                ' result can be negative.
                WK_dblZeiAsa = WK_dblZei - typWkZeirit.ZEI      '差額

                '一括伝票税額
                typWkZeirit.IKKATUZEI = WK_dblZei

                '差額
                typWkZeirit.HasuuZei = WK_dblZeiAsa

                '構造体に書き込む
                PO_ListZeirit(i) = typWkZeirit

            Next

            ' Every entry in the list now has IKKATUZEI and HasuuZei set; an empty list also ends
            ' here with 0.
            CalcDenpyoZei_SyokeihiNasi = 0

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                                                       sf.GetMethod().Name

        Finally

        End Try

    End Function

    ''' <summary>SQL文字列リテラル用に単一引用符を二重化する</summary>
    ''' <param name="PI_Value">[IN]値</param>
    ''' <returns>引用符を二重化した文字列</returns>
    Private Shared Function EscapeSqlText(ByVal PI_Value As String) As String
        ' Nothing becomes an empty string, so a missing value turns into an empty SQL literal
        ' instead of raising an exception.
        If PI_Value Is Nothing Then Return ""
        ' Each single quote is doubled, so ab'c becomes ab''c and stays inside the surrounding
        ' quoted literal.
        Return PI_Value.Replace("'", "''")
    End Function

End Class
