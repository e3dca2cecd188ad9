' Copies master rows of the template company code '9999' to the company in m_NewKaisyaCd.
' FncMakeDefaultData passes a fixed table list to FncMakeCopyMst. For each table, FncMakeCopyMst
' reads the columns from the SQL Server catalog, deletes the new company's rows and refills them
' with one INSERT ... SELECT whose select list comes from MakeInsertValues and the per-table
' MakeSql_ functions. Those functions swap in the new company code, reset counters and input
' fields, and give fixed values or m_DefMstCd defaults to references into masters left out of the
' list. Only GetDefMstCd fills m_DefMstCd, so it must run first. Progress and cancel go through
' m_frmSyori between tables.
Option Strict On
Option Explicit On

Imports System.Text
Imports FarPoint.Win
Imports FarPoint.Win.Spread

''' <summary>
''' Module-level fields keep their values between calls, so defaults loaded by GetDefMstCd stay in
''' effect for later copies until it is called again.
''' </summary>
Module MDL_C01_001

    ''' <summary>
    ''' Holds one default code per master, taken by GetDefMstCd as the lowest code the template
    ''' company '9999' has in that master; the MakeSql_ functions write these into copied rows when
    ''' the master a column refers to is not itself in the copy list.
    ''' </summary>
    Private Structure DefMstCd
        Public SOUKO_CD As String
        Public KAISYU_CD As String
        Public JIGYO_CD As String
        Public BUKA_CD As String
        Public TANTO_CD As String
        Public HIN_BNR_CD1 As String

        ''' <summary>
        ''' Resets every code to an empty string so that, if GetDefMstCd stops partway, the fields
        ''' it has not reached yet do not keep values from an earlier load.
        ''' </summary>
        Public Sub Initialize()
            SOUKO_CD = ""
            KAISYU_CD = ""
            JIGYO_CD = ""
            BUKA_CD = ""
            TANTO_CD = ""
            HIN_BNR_CD1 = ""
        End Sub
    End Structure

    ''' <summary>
    ''' Filled by GetDefMstCd and read by the MakeSql_ functions; as a Structure field its strings
    ''' start as Nothing until Initialize runs.
    ''' </summary>
    Private m_DefMstCd As DefMstCd

    ''' <summary>
    ''' 規定マスタ作成
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <param name="PI_nSyoriStep"></param>
    ''' <returns></returns>
    Public Function FncMakeDefaultData(ByRef PO_ErrMsg As String, ByVal PI_nSyoriStep As Integer) As Integer
        ' Returns 0 on success and -255 on any failure, with the reason in PO_ErrMsg. The copy
        ' must run before the setting updates because FncMakeCopyMst deletes and re-inserts the
        ' new company's C15_UNYO rows, which would wipe out values written before it.
        Dim Sql As New StringBuilder
        Dim RtnInt As Integer = -255
        Dim ListCopyMst As List(Of typeCopyMst) = Nothing
        ' Table names to copy, one per entry. None of them is M32_TOKSK, M42_SIRSK or
        ' M71_SEIBI_TANKA, so those MakeSql_ rules are not reached from this list, while the M20,
        ' M28, M29 and M52 rules are. M24_KOZA is absent too, so the KOZA_CD_ columns of
        ' M20_JIGYOUSYO are written as empty strings instead of copied.
        Dim TableArry As String() = New String() {"C03_SAIBANOYA", "C06_DENKU", "C11_KOUMOKU", "C12_PROGRAM", "C13_KINSI_PG", "C15_UNYO", "C81_YAYOI", "C83_BUGYO", "C84_DAIJIN",
                                                    "M07_MIT_TEKIYO", "M20_JIGYOUSYO", "M21_TANI", "M22_KEISYO", "M23_KAISYU", "M30_KENGEN", "M50_SOUKO", "M51_HIN_BNR", "M52_HIN", "M37_HAIHEN", "M28_BUKA",
                                                    "M29_TANTO", "M31_TOKSK_BNR", "M41_SIRSK_BNR", "M62_HIN_SYU", "M72_SEIBI_BNR", "M38_SEIQ_MEI_BNR"}

        Try
            PO_ErrMsg = ""

            ' Wraps each table name in a typeCopyMst; sErrCheckTbl is set empty and no code in
            ' this module reads it, since the MakeSql_ lookups compare only sTableNm.
            ListCopyMst = New List(Of typeCopyMst)
            For i As Integer = 0 To TableArry.Count - 1
                Dim Tmp As New typeCopyMst
                Tmp.sTableNm = TableArry(i)
                Tmp.sErrCheckTbl = ""
                ListCopyMst.Add(Tmp)
            Next

            '会社マスタに組み込む
            If FncMakeCopyMst(ListCopyMst, "9999", PO_ErrMsg, PI_nSyoriStep) <> 0 Then GoTo Exit_Function

            ' Runs only after the copy succeeded, so the new company's C15_UNYO rows now exist as
            ' copies of the template's; this overwrites the copied KESSAN_MD value with
            ' m_NewKessanMd99. Single quotes are doubled, so a value such as O'K is sent as 'O''K'
            ' and stays inside the literal.
            Sql.Length = 0
            Sql.AppendLine("UPDATE C15_UNYO SET UNYO_VAL = '" & Replace(m_NewKessanMd99, "'", "''") & "' WHERE UNYO_KEY ='KESSAN_MD' AND KAISYA_CD ='" & Replace(m_NewKaisyaCd, "'", "''") & "' ")
            ' A non-zero result from RunSql is treated as failure throughout this module and
            ' leaves RtnInt at -255.
            If FK01.gcnnMain.RunSql(Sql.ToString) <> 0 Then
                PO_ErrMsg = "運用設定の日付更新に失敗しました"
                GoTo Exit_Function
            End If

            ' The three name variables are cleared after every FK01_WriteUnyoInfo call so that
            ' each call sees only the name set for it. The calls' return values are not checked,
            ' so RtnInt reflects only the copy and the KESSAN_MD update.
            Dim UnyoCategory As String = ""
            Dim UnyoSubCategory As String = ""
            Dim UnyoKey As String = ""

            '単価小数桁数
            UnyoKey = "TANKA_SYOSU_DISP"
            FK01.FK01_WriteUnyoInfo(UnyoCategory, UnyoSubCategory, UnyoKey, m_TankaSyosuDisp, PO_ErrMsg, True, True, , , , m_NewKaisyaCd)
            UnyoKey = ""
            UnyoSubCategory = ""
            UnyoCategory = ""

            '数量小数桁数
            UnyoCategory = "SUR_SYOSU_DISP"
            FK01.FK01_WriteUnyoInfo(UnyoKey, UnyoSubCategory, UnyoCategory, m_SurSyosuDisp, PO_ErrMsg, True, True, , , , m_NewKaisyaCd)
            UnyoCategory = ""
            UnyoSubCategory = ""
            UnyoKey = ""

            '重量小数桁数
            UnyoKey = "JUR_SYOSU_DISP"
            FK01.FK01_WriteUnyoInfo(UnyoCategory, UnyoSubCategory, UnyoKey, m_JurSyosuDisp, PO_ErrMsg, True, True, , , , m_NewKaisyaCd)
            UnyoCategory = ""
            UnyoSubCategory = ""
            UnyoKey = ""

            ' Reached only when every step above succeeded; any earlier GoTo Exit_Function returns
            ' -255.
            RtnInt = 0
        Catch ex As Exception
            ' A StackTrace built inside the handler has the current method at frame 0, so the
            ' message gets this method's reflected type and name appended after the exception
            ' text.
            Dim MyStackTrace As New StackTrace
            Dim sf As StackFrame = MyStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

' Jumps from inside the Try land here, after the Try block, so RtnInt keeps whatever value it had
' when the jump happened.
Exit_Function:
        Return RtnInt
    End Function

    ''' <summary>
    ''' 規定値マスタ取得
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Public Function GetDefMstCd(ByRef PO_ErrMsg As String) As Integer
        ' Loads m_DefMstCd with six default codes, one query per master, each taking the MIN of
        ' the code column for KAISYA_CD '9999'. Returns 0 when all six load, 15 when
        ' ExecuteAdapter reports Com01Err.Inv for one of them, and -255 for other results or
        ' exceptions. Reading stops at the first problem, so later fields stay as Initialize left
        ' them.
        Dim RtnInt As Integer = -255
        Dim Sql As New StringBuilder
        Dim Ds As DataSet = Nothing

        Try
            m_DefMstCd.Initialize()

            '倉庫
            Sql.Length = 0
            ' MIN picks the lowest code as the default. An aggregate without GROUP BY returns one
            ' row even when nothing matches, with a NULL value that ToString turns into an empty
            ' string.
            Sql.AppendLine("SELECT MIN(SOUKO_CD) AS SOUKO_CD FROM M50_SOUKO WHERE KAISYA_CD = '9999'")
            Ds = New DataSet
            ' Each lookup uses a fresh DataSet. Rows(0) is read only on Com01Err.Ok, Inv sets
            ' return code 15, and any other result keeps -255.
            Select Case FK01.gcnnMain.ExecuteAdapter(Sql.ToString, Ds)
                Case Com01Def.Com01Err.Ok
                    m_DefMstCd.SOUKO_CD = Ds.Tables(0).Rows(0)("SOUKO_CD").ToString
                Case Com01Def.Com01Err.Inv
                    PO_ErrMsg = "倉庫ｺｰﾄﾞの規定値が登録されていません"
                    RtnInt = 15
                    GoTo Exit_Function
                Case Else
                    PO_ErrMsg = "倉庫ｺｰﾄﾞの読み込みに失敗しました"
                    GoTo Exit_Function
            End Select

            '回収所
            Sql.Length = 0
            ' Same pattern for the collection code; a failure here returns before the office,
            ' section, staff and classification codes are read.
            Sql.AppendLine("SELECT MIN(KAISYU_CD) AS KAISYU_CD FROM M23_KAISYU WHERE KAISYA_CD = '9999'")
            Ds = New DataSet
            Select Case FK01.gcnnMain.ExecuteAdapter(Sql.ToString, Ds)
                Case Com01Def.Com01Err.Ok
                    m_DefMstCd.KAISYU_CD = Ds.Tables(0).Rows(0)("KAISYU_CD").ToString
                Case Com01Def.Com01Err.Inv
                    PO_ErrMsg = "回収ｺｰﾄﾞの規定値が登録されていません"
                    RtnInt = 15
                    GoTo Exit_Function
                Case Else
                    PO_ErrMsg = "回収ｺｰﾄﾞの読み込みに失敗しました"
                    GoTo Exit_Function
            End Select

            '事業所
            Sql.Length = 0
            ' The table column is JIGYOU_CD but the field is JIGYO_CD; the MakeSql_ functions emit
            ' this value under the JIGYOU_CD alias.
            Sql.AppendLine("SELECT MIN(JIGYOU_CD) AS JIGYOU_CD FROM M20_JIGYOUSYO WHERE KAISYA_CD = '9999'")
            Ds = New DataSet
            Select Case FK01.gcnnMain.ExecuteAdapter(Sql.ToString, Ds)
                Case Com01Def.Com01Err.Ok
                    m_DefMstCd.JIGYO_CD = Ds.Tables(0).Rows(0)("JIGYOU_CD").ToString
                Case Com01Def.Com01Err.Inv
                    PO_ErrMsg = "事業所ｺｰﾄﾞの規定値が登録されていません"
                    RtnInt = 15
                    GoTo Exit_Function
                Case Else
                    PO_ErrMsg = "事業所ｺｰﾄﾞの読み込みに失敗しました"
                    GoTo Exit_Function
            End Select

            '部課
            Sql.Length = 0
            ' The section default is used only by MakeSql_M29_TANTO, for BUKA_CD when M28_BUKA is
            ' not being copied.
            Sql.AppendLine("SELECT MIN(BUKA_CD) AS BUKA_CD FROM M28_BUKA WHERE KAISYA_CD = '9999'")
            Ds = New DataSet
            Select Case FK01.gcnnMain.ExecuteAdapter(Sql.ToString, Ds)
                Case Com01Def.Com01Err.Ok
                    m_DefMstCd.BUKA_CD = Ds.Tables(0).Rows(0)("BUKA_CD").ToString
                Case Com01Def.Com01Err.Inv
                    PO_ErrMsg = "部課ｺｰﾄﾞの規定値が登録されていません"
                    RtnInt = 15
                    GoTo Exit_Function
                Case Else
                    PO_ErrMsg = "部課ｺｰﾄﾞの読み込みに失敗しました"
                    GoTo Exit_Function
            End Select

            '担当
            Sql.Length = 0
            ' Read from TAN_CD and stored in TANTO_CD; MakeSql_M32_TOKSK and MakeSql_M42_SIRSK
            ' write it as EIG_TNT_CD.
            Sql.AppendLine("SELECT MIN(TAN_CD) AS TAN_CD FROM M29_TANTO WHERE KAISYA_CD = '9999'")
            Ds = New DataSet
            Select Case FK01.gcnnMain.ExecuteAdapter(Sql.ToString, Ds)
                Case Com01Def.Com01Err.Ok
                    m_DefMstCd.TANTO_CD = Ds.Tables(0).Rows(0)("TAN_CD").ToString
                Case Com01Def.Com01Err.Inv
                    PO_ErrMsg = "担当者ｺｰﾄﾞの規定値が登録されていません"
                    RtnInt = 15
                    GoTo Exit_Function
                Case Else
                    PO_ErrMsg = "担当者ｺｰﾄﾞの読み込みに失敗しました"
                    GoTo Exit_Function
            End Select

            '商品分類コード1
            Sql.Length = 0
            ' Unlike the other lookups, this one also filters on HIN_BNR_KBN = 1, so the default
            ' comes only from rows of that kind; it is stored for the HIN_BNR_CD1 column of
            ' M52_HIN.
            Sql.AppendLine("SELECT MIN(HIN_BNR_CD) AS HIN_BNR_CD1 FROM M51_HIN_BNR WHERE HIN_BNR_KBN = 1 AND  KAISYA_CD = '9999'")
            Ds = New DataSet
            Select Case FK01.gcnnMain.ExecuteAdapter(Sql.ToString, Ds)
                Case Com01Def.Com01Err.Ok
                    m_DefMstCd.HIN_BNR_CD1 = Ds.Tables(0).Rows(0)("HIN_BNR_CD1").ToString
                Case Com01Def.Com01Err.Inv
                    PO_ErrMsg = "商品分類ｺｰﾄﾞ１ﾞの規定値が登録されていません"
                    RtnInt = 15
                    GoTo Exit_Function
                Case Else
                    PO_ErrMsg = "商品分類ｺｰﾄﾞ１の読み込みに失敗しました"
                    GoTo Exit_Function
            End Select

            ' Set only after all six codes are stored.
            RtnInt = 0

        Catch ex As Exception
            Dim MyStackTrace As New StackTrace
            Dim sf As StackFrame = MyStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Disposal errors are swallowed so that cleanup cannot replace the return value or
            ' message; only the DataSet held in Ds at that moment, the last one created, is
            ' disposed here.
            Try
                If Ds IsNot Nothing Then
                    Ds.Dispose()
                    Ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try


Exit_Function:
        Return RtnInt

    End Function

    ''' <summary>
    ''' 複写元のマスタを取得し規定値の入力
    ''' </summary>
    ''' <param name="PI_ListCopyMst">複写するマスタのリスト</param>
    ''' <param name="PI_CopyKaisyaCd">複写する会社のコード</param>
    ''' <param name="PO_ErrMsg">エラー内容</param>
    ''' <param name="PI_nSyoriStep"></param>
    ''' <returns></returns>
    Public Function FncMakeCopyMst(ByVal PI_ListCopyMst As List(Of typeCopyMst), ByVal PI_CopyKaisyaCd As String, ByRef PO_ErrMsg As String, ByVal PI_nSyoriStep As Integer) As Integer
        ' Returns 0 after every listed table is copied, otherwise -255 with PO_ErrMsg set.
        ' PI_nSyoriStep is passed through only to the progress display, and PI_CopyKaisyaCd
        ' chooses the company whose rows are read.
        Dim Sql As New StringBuilder
        Dim RtnInt As Integer = -255
        Dim Ds As DataSet = Nothing
        Dim ListColNm As List(Of String) = Nothing

        Try
            PO_ErrMsg = ""

            ' The outer loop walks the list entries. An sTableNm may hold several comma-separated
            ' tables, and the inner loop copies each in the order written.
            For i As Integer = 0 To PI_ListCopyMst.Count - 1


                'テーブル複数ある時はカンマ　,　で区切られている
                Dim ArryTableNm As String() = Split(PI_ListCopyMst(i).sTableNm, ",")
                For y As Integer = 0 To ArryTableNm.Count - 1

                    'テーブル内のフィールド一覧
                    Sql.Length = 0
                    ' Reads the target table's columns from sys.tables and sys.columns, sorted by
                    ' column name. The same list then drives both the INSERT column list and the
                    ' SELECT list, so the two stay in step by position.
                    Sql.AppendLine("SELECT * FROM ( ")
                    Sql.AppendLine("SELECT ")
                    Sql.AppendLine("  t.name as table_name ")
                    Sql.AppendLine(" ,c.name as column_name ")
                    Sql.AppendLine("FROM sys.tables as t ")
                    Sql.AppendLine("INNER JOIN sys.columns as c ")
                    Sql.AppendLine("  ON c.object_id = t.object_id ")
                    Sql.AppendLine(") AS A ")
                    Sql.AppendLine("WHERE A.table_name ='" & ArryTableNm(y) & "' ")
                    Sql.AppendLine("ORDER BY A.column_name ")
                    Ds = New DataSet
                    ' A non-zero return from ExecuteAdapter stops the whole copy; tables copied
                    ' earlier in the loop are not undone here.
                    If FK01.gcnnMain.ExecuteAdapter(Sql.ToString, Ds) <> 0 Then
                        PO_ErrMsg = "複写対象テーブル　フィールド名の取得に失敗しました"
                        GoTo Exit_Function
                    End If

                    ' Removing the new company's existing rows first lets the same company be
                    ' rebuilt again without the earlier rows being kept alongside the new ones.
                    Sql.Length = 0
                    Sql.AppendLine("DELETE FROM " & ArryTableNm(y) & " WHERE KAISYA_CD = '" & Replace(m_NewKaisyaCd, "'", "''") & "'")
                    If FK01.gcnnMain.RunSql(Sql.ToString) <> 0 Then
                        PO_ErrMsg = "テーブル削除に失敗しました"
                        GoTo Exit_Function
                    End If

                    ' For M28_BUKA with columns BUKA_CD, CNTER, INPMAN, JIGYOU_CD and KAISYA_CD,
                    ' and M20_JIGYOUSYO in the list, the statement becomes INSERT INTO M28_BUKA(
                    ' BUKA_CD, CNTER, INPMAN, JIGYOU_CD, KAISYA_CD) SELECT BUKA_CD, 0 AS CNTER, ''
                    ' AS INPMAN, JIGYOU_CD, 'new code' AS KAISYA_CD FROM M28_BUKA WHERE KAISYA_CD
                    ' = '9999', so the copy happens entirely inside the database.
                    Sql.Length = 0
                    Sql.AppendLine("INSERT INTO " & ArryTableNm(y) & "( ")
                    ListColNm = New List(Of String)
                    For l As Integer = 0 To Ds.Tables(0).Rows.Count - 1
                        ListColNm.Add(Ds.Tables(0).Rows(l)("column_name").ToString)
                    Next
                    ' The last column closes the parenthesis and opens the SELECT; every other
                    ' column ends with a comma.
                    For b As Integer = 0 To ListColNm.Count - 1
                        If b = ListColNm.Count - 1 Then
                            Sql.AppendLine(ListColNm(b).ToString & ") SELECT ")
                        Else
                            Sql.AppendLine(ListColNm(b).ToString & ",")
                        End If
                    Next

                    ' Each select expression comes from MakeInsertValues. A comma follows every
                    ' expression but the last, because FROM comes directly after it.
                    For b As Integer = 0 To ListColNm.Count - 1

                        If b = ListColNm.Count - 1 Then
                            Sql.AppendLine(MakeInsertValues(PI_ListCopyMst, ArryTableNm(y), ListColNm(b).ToString, PO_ErrMsg))
                        Else
                            Sql.AppendLine(MakeInsertValues(PI_ListCopyMst, ArryTableNm(y), ListColNm(b).ToString, PO_ErrMsg) & ",")

                        End If
                    Next
                    ' Rows are read from the same table, filtered to PI_CopyKaisyaCd, so only the
                    ' template company's rows are copied and other companies' rows are not
                    ' touched.
                    Sql.AppendLine("FROM " & ArryTableNm(y) & " ")
                    Sql.AppendLine("WHERE KAISYA_CD = '" & Replace(PI_CopyKaisyaCd, "'", "''") & "' ")
                    If FK01.gcnnMain.RunSql(Sql.ToString) <> 0 Then
                        PO_ErrMsg = ArryTableNm(y) & "の追加に失敗しました"
                        GoTo Exit_Function
                    End If

                    'プログレスバー表示
                    m_frmSyori.ShowProgress(PI_nSyoriStep, i, PI_ListCopyMst.Count - 1)
                    Application.DoEvents()

                    ' Cancel is checked after the current table is fully inserted, so that table
                    ' stays copied, and its side copies below are skipped because the jump comes
                    ' first.
                    If m_frmSyori.CancelClicked Then
                        PO_ErrMsg = "処理を中止しました。"
                        GoTo Exit_Function
                    End If

                    'M32_TOKSKの請求先残高登録
                    If ArryTableNm(y) = "M32_TOKSK" Then
                        If SetM63_SEQSK_ZANK(PI_CopyKaisyaCd, PO_ErrMsg) <> 0 Then
                            GoTo Exit_Function
                        End If
                    End If

                    'M42_SIRSKの支払残高登録
                    If ArryTableNm(y) = "M42_SIRSK" Then
                        If SetM64_SIHSK_ZAN(PI_CopyKaisyaCd, PO_ErrMsg) <> 0 Then
                            GoTo Exit_Function
                        End If
                    End If

                    'M52_HIN  倉庫毎商品登録
                    If ArryTableNm(y) = "M52_HIN" Then
                        If SetM53_SOUKO_HIN(PI_CopyKaisyaCd, PO_ErrMsg) <> 0 Then
                            GoTo Exit_Function
                        End If
                    End If

                Next

            Next

            RtnInt = 0

        Catch ex As Exception
            Dim MyStackTrace As New StackTrace
            Dim sf As StackFrame = MyStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            ' Leaving the Catch by GoTo still runs the Finally block, so the DataSet is disposed
            ' before the return.
            GoTo Exit_Function
        Finally
            Try
                If Ds IsNot Nothing Then
                    Ds.Dispose()
                    Ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

Exit_Function:
        Return RtnInt
    End Function

    ''' <summary>
    ''' 追加時のカラムの入力を制御
    ''' </summary>
    ''' <param name="PI_ListCopyMst">複写するマスタのリスト</param>
    ''' <param name="PI_Table">追加するテーブル</param>
    ''' <param name="PI_ColNm">出力内容を制御するカラムの列名</param>
    ''' <returns></returns>
    Private Function MakeInsertValues(ByVal PI_ListCopyMst As List(Of typeCopyMst), ByVal PI_Table As String, ByVal PI_ColNm As String, ByVal PO_ErrMsg As String) As String
        ' Returns the SELECT-list expression for one column. KAISYA_CD gets the new company code
        ' literal in every table, the seven tables named below get their own rules, and every
        ' other column is copied unchanged by returning its name. In INSERT ... SELECT, position,
        ' not the AS alias, decides which column receives a value. On an exception the result is
        ' an empty string.
        Dim sReadValue As String = ""
        Dim sTmp As String = ""

        Try

            ' Checked before the table switch so that no MakeSql_ function has to handle
            ' KAISYA_CD; a new code 0123 yields '0123' AS KAISYA_CD.
            If PI_ColNm = "KAISYA_CD" Then
                sTmp = "'" & Replace(m_NewKaisyaCd, "'", "''") & "' AS KAISYA_CD "
                GoTo Exit_Function
            End If

            Select Case PI_Table
                Case "M32_TOKSK"
                    sTmp = MakeSql_M32_TOKSK(PI_ListCopyMst, PI_ColNm, PO_ErrMsg)

                Case "M42_SIRSK"
                    sTmp = MakeSql_M42_SIRSK(PI_ListCopyMst, PI_ColNm, PO_ErrMsg)

                Case "M52_HIN"
                    sTmp = MakeSql_M52_HIN(PI_ListCopyMst, PI_ColNm, PO_ErrMsg)

                Case "M20_JIGYOUSYO"
                    sTmp = MakeSql_M20_JIGYOUSYO(PI_ListCopyMst, PI_ColNm, PO_ErrMsg)

                Case "M28_BUKA"
                    sTmp = MakeSql_M28_BUKA(PI_ListCopyMst, PI_ColNm, PO_ErrMsg)

                Case "M29_TANTO"
                    sTmp = MakeSql_M29_TANTO(PI_ListCopyMst, PI_ColNm, PO_ErrMsg)

                Case "M71_SEIBI_TANKA"
                    sTmp = MakeSql_M71_SEIBI_TANKA(PI_ListCopyMst, PI_ColNm, PO_ErrMsg)

                Case Else
                    sTmp = PI_ColNm

            End Select

' Reached both from the KAISYA_CD shortcut and by falling out of the Select, so one assignment
' covers both paths.
Exit_Function:
            sReadValue = sTmp
        Catch ex As Exception
            Dim MyStackTrace As New StackTrace
            Dim sf As StackFrame = MyStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return sReadValue

    End Function

    ''' <summary>
    ''' M32_TOKSKの追加時のSQL文の組み立て
    ''' </summary>
    ''' <param name="PI_ListCopyMst">複写するマスタのリスト</param>
    ''' <param name="PI_ColNm">出力内容を制御するカラムの列名</param>
    ''' <returns></returns>
    Private Function MakeSql_M32_TOKSK(ByVal PI_ListCopyMst As List(Of typeCopyMst), ByVal PI_ColNm As String, ByVal PO_ErrMsg As String) As String
        ' A column of M32_TOKSK that points at another master keeps its template value only when
        ' that master is also in PI_ListCopyMst; otherwise it gets a fixed value. With a list
        ' lacking M23_KAISYU, KAISYU_CD1 becomes '0000' AS KAISYU_CD1, and JIGYOU_CD falls back to
        ' m_DefMstCd.JIGYO_CD. The lookup compares the whole sTableNm, so an entry written as
        ' "M20_JIGYOUSYO,M50_SOUKO" does not count as containing M20_JIGYOUSYO.
        Dim sReadValue As String = ""
        Dim sTmp As String = ""
        Dim ListCopyMst As New List(Of typeCopyMst)

        Try

            Select Case PI_ColNm
                Case "KAISYU_CD_TUDO"
                    ListCopyMst = (From copyMst As typeCopyMst In PI_ListCopyMst Where copyMst.sTableNm = "M23_KAISYU" Select copyMst).ToList
                    If ListCopyMst.Count = 0 Then
                        sTmp = "'0000' AS KAISYU_CD_TUDO "
                    Else
                        sTmp = PI_ColNm
                    End If
                Case "KAISYU_CD1"
                    ListCopyMst = (From copyMst As typeCopyMst In PI_ListCopyMst Where copyMst.sTableNm = "M23_KAISYU" Select copyMst).ToList
                    If ListCopyMst.Count = 0 Then
                        sTmp = "'0000' AS KAISYU_CD1 "
                    Else
                        sTmp = PI_ColNm
                    End If
                Case "CHUKET_KAISYU_CD"
                    ListCopyMst = (From copyMst As typeCopyMst In PI_ListCopyMst Where copyMst.sTableNm = "M23_KAISYU" Select copyMst).ToList
                    If ListCopyMst.Count = 0 Then
                        sTmp = "'0000' AS CHUKET_KAISYU_CD "
                    Else
                        sTmp = PI_ColNm
                    End If
                Case "HONKET_KAISYU_CD"
                    ListCopyMst = (From copyMst As typeCopyMst In PI_ListCopyMst Where copyMst.sTableNm = "M23_KAISYU" Select copyMst).ToList
                    If ListCopyMst.Count = 0 Then
                        sTmp = "'0000' AS HONKET_KAISYU_CD "
                    Else
                        sTmp = PI_ColNm
                    End If
                Case "JIGYOU_CD"
                    ListCopyMst = (From copyMst As typeCopyMst In PI_ListCopyMst Where copyMst.sTableNm = "M20_JIGYOUSYO" Select copyMst).ToList
                    If ListCopyMst.Count = 0 Then
                        ' The default code is embedded as loaded, so GetDefMstCd must have run
                        ' earlier; otherwise the literal carries no code.
                        sTmp = "'" & m_DefMstCd.JIGYO_CD & "' AS JIGYOU_CD "
                    Else
                        sTmp = PI_ColNm
                    End If
                Case "EIG_TNT_CD"
                    ListCopyMst = (From copyMst As typeCopyMst In PI_ListCopyMst Where copyMst.sTableNm = "M29_TANTO" Select copyMst).ToList
                    If ListCopyMst.Count = 0 Then
                        sTmp = "'" & m_DefMstCd.TANTO_CD & "' AS EIG_TNT_CD "
                    Else
                        sTmp = PI_ColNm
                    End If
                Case "TOKSK_BNR_CD"
                    ListCopyMst = (From copyMst As typeCopyMst In PI_ListCopyMst Where copyMst.sTableNm = "M31_TOKSK_BNR" Select copyMst).ToList
                    If ListCopyMst.Count = 0 Then
                        sTmp = "'' AS TOKSK_BNR_CD "
                    Else
                        sTmp = PI_ColNm
                    End If
                Case "KOZA_CD"
                    ListCopyMst = (From copyMst As typeCopyMst In PI_ListCopyMst Where copyMst.sTableNm = "M24_KOZA" Select copyMst).ToList
                    If ListCopyMst.Count = 0 Then
                        sTmp = "'' AS KOZA_CD "
                    Else
                        sTmp = PI_ColNm
                    End If
                Case "SOUSAI_SIRSK_CD"
                    ListCopyMst = (From copyMst As typeCopyMst In PI_ListCopyMst Where copyMst.sTableNm = "M42_SIRSK" Select copyMst).ToList
                    If ListCopyMst.Count = 0 Then
                        sTmp = "'' AS SOUSAI_SIRSK_CD "
                    Else
                        sTmp = PI_ColNm
                    End If
                ' These columns are reset on every copy regardless of the list: the date, time and
                ' INPMAN columns to '' and SEIQ_FL, HINDO and CNTER to 0, so copied rows do not
                ' keep the template's values in them.
                Case "SEIQ_SIM_YMD", "SIME_TIME", "SEIQ_KAKUTEI_YMD", "KAKUTEI_TIME", "INPMAN"
                    sTmp = "'' AS " & PI_ColNm
                Case "SEIQ_FL", "HINDO", "CNTER"
                    sTmp = "0 AS " & PI_ColNm
                Case Else
                    sTmp = PI_ColNm

            End Select

Exit_Function:
            sReadValue = sTmp
        Catch ex As Exception
            Dim MyStackTrace As New StackTrace
            Dim sf As StackFrame = MyStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return sReadValue

    End Function

    ''' <summary>
    ''' M42_SIRSKの追加時のSQL文の組み立て
    ''' </summary>
    ''' <param name="PI_ListCopyMst">複写するマスタのリスト</param>
    ''' <param name="PI_ColNm">出力内容を制御するカラムの列名</param>
    ''' <returns></returns>
    Private Function MakeSql_M42_SIRSK(ByVal PI_ListCopyMst As List(Of typeCopyMst), ByVal PI_ColNm As String, ByVal PO_ErrMsg As String) As String
        ' Same pattern as MakeSql_M32_TOKSK, applied to M42_SIRSK. KAISYU_CD_TUDO and KAISYU_CD1
        ' to KAISYU_CD3 depend on M23_KAISYU, SOUSAI_TOKSK_CD on M32_TOKSK and SIRSK_BNR_CD on
        ' M41_SIRSK_BNR. HINDO, SHA_FL and CNTER are always zeroed, and SHA_SIM_YMD and INPMAN are
        ' always blanked.
        Dim sReadValue As String = ""
        Dim sTmp As String = ""
        Dim ListCopyMst As New List(Of typeCopyMst)

        Try

            Select Case PI_ColNm
                Case "KAISYU_CD_TUDO"
                    ListCopyMst = (From copyMst As typeCopyMst In PI_ListCopyMst Where copyMst.sTableNm = "M23_KAISYU" Select copyMst).ToList
                    If ListCopyMst.Count = 0 Then
                        sTmp = "'0000' AS KAISYU_CD_TUDO "
                    Else
                        sTmp = PI_ColNm
                    End If
                Case "KAISYU_CD1"
                    ListCopyMst = (From copyMst As typeCopyMst In PI_ListCopyMst Where copyMst.sTableNm = "M23_KAISYU" Select copyMst).ToList
                    If ListCopyMst.Count = 0 Then
                        sTmp = "'0000' AS KAISYU_CD1 "
                    Else
                        sTmp = PI_ColNm
                    End If
                Case "KAISYU_CD2"
                    ListCopyMst = (From copyMst As typeCopyMst In PI_ListCopyMst Where copyMst.sTableNm = "M23_KAISYU" Select copyMst).ToList
                    If ListCopyMst.Count = 0 Then
                        sTmp = "'0000' AS KAISYU_CD2 "
                    Else
                        sTmp = PI_ColNm
                    End If
                Case "KAISYU_CD3"
                    ListCopyMst = (From copyMst As typeCopyMst In PI_ListCopyMst Where copyMst.sTableNm = "M23_KAISYU" Select copyMst).ToList
                    If ListCopyMst.Count = 0 Then
                        sTmp = "'0000' AS KAISYU_CD3 "
                    Else
                        sTmp = PI_ColNm
                    End If
                Case "JIGYOU_CD"
                    ListCopyMst = (From copyMst As typeCopyMst In PI_ListCopyMst Where copyMst.sTableNm = "M20_JIGYOUSYO" Select copyMst).ToList
                    If ListCopyMst.Count = 0 Then
                        sTmp = "'" & m_DefMstCd.JIGYO_CD & "' AS JIGYOU_CD "
                    Else
                        sTmp = PI_ColNm
                    End If
                Case "EIG_TNT_CD"
                    ListCopyMst = (From copyMst As typeCopyMst In PI_ListCopyMst Where copyMst.sTableNm = "M29_TANTO" Select copyMst).ToList
                    If ListCopyMst.Count = 0 Then
                        sTmp = "'" & m_DefMstCd.TANTO_CD & "' AS EIG_TNT_CD "
                    Else
                        sTmp = PI_ColNm
                    End If
                Case "SIRSK_BNR_CD"
                    ListCopyMst = (From copyMst As typeCopyMst In PI_ListCopyMst Where copyMst.sTableNm = "M41_SIRSK_BNR" Select copyMst).ToList
                    If ListCopyMst.Count = 0 Then
                        sTmp = "'' AS SIRSK_BNR_CD "
                    Else
                        sTmp = PI_ColNm
                    End If
                Case "KOZA_CD"
                    ListCopyMst = (From copyMst As typeCopyMst In PI_ListCopyMst Where copyMst.sTableNm = "M24_KOZA" Select copyMst).ToList
                    If ListCopyMst.Count = 0 Then
                        sTmp = "'' AS KOZA_CD "
                    Else
                        sTmp = PI_ColNm
                    End If
                Case "SOUSAI_TOKSK_CD"
                    ListCopyMst = (From copyMst As typeCopyMst In PI_ListCopyMst Where copyMst.sTableNm = "M32_TOKSK" Select copyMst).ToList
                    If ListCopyMst.Count = 0 Then
                        sTmp = "'' AS SOUSAI_TOKSK_CD "
                    Else
                        sTmp = PI_ColNm
                    End If
                Case "HINDO", "SHA_FL", "CNTER"
                    sTmp = "0 AS " & PI_ColNm
                Case "SHA_SIM_YMD", "INPMAN"
                    sTmp = "'' AS " & PI_ColNm
                Case Else
                    sTmp = PI_ColNm
            End Select

Exit_Function:
            sReadValue = sTmp
        Catch ex As Exception
            Dim MyStackTrace As New StackTrace
            Dim sf As StackFrame = MyStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return sReadValue
    End Function

    ''' <summary>
    ''' M52_HINの追加時のSQL文の組み立て
    ''' </summary>
    ''' <param name="PI_ListCopyMst">複写するマスタのリスト</param>
    ''' <param name="PI_ColNm">出力内容を制御するカラムの列名</param>
    ''' <returns></returns>
    Private Function MakeSql_M52_HIN(ByVal PI_ListCopyMst As List(Of typeCopyMst), ByVal PI_ColNm As String, ByVal PO_ErrMsg As String) As String
        ' JIGYOU_CD and HIN_BNR_CD1 of M52_HIN fall back to m_DefMstCd when their masters are not
        ' listed. HIN_BNR_CD2 and HIN_BNR_CD3 depend on the same M51_HIN_BNR entry but fall back
        ' to ''. With FncMakeDefaultData's list, M20, M51 and M72 are present, so those columns
        ' copy unchanged. TOKSK_CD and SIRSK_CD become '' because M32_TOKSK and M42_SIRSK are
        ' absent from that list.
        Dim sReadValue As String = ""
        Dim sTmp As String = ""
        Dim ListCopyMst As New List(Of typeCopyMst)

        Try

            Select Case PI_ColNm
                Case "JIGYOU_CD"
                    ListCopyMst = (From copyMst As typeCopyMst In PI_ListCopyMst Where copyMst.sTableNm = "M20_JIGYOUSYO" Select copyMst).ToList
                    If ListCopyMst.Count = 0 Then
                        sTmp = "'" & m_DefMstCd.JIGYO_CD & "' AS JIGYOU_CD "
                    Else
                        sTmp = PI_ColNm
                    End If
                Case "HIN_BNR_CD1"
                    ListCopyMst = (From copyMst As typeCopyMst In PI_ListCopyMst Where copyMst.sTableNm = "M51_HIN_BNR" Select copyMst).ToList
                    If ListCopyMst.Count = 0 Then
                        sTmp = "'" & m_DefMstCd.HIN_BNR_CD1 & "' AS HIN_BNR_CD1 "
                    Else
                        sTmp = PI_ColNm
                    End If
                Case "HIN_BNR_CD2"
                    ListCopyMst = (From copyMst As typeCopyMst In PI_ListCopyMst Where copyMst.sTableNm = "M51_HIN_BNR" Select copyMst).ToList
                    If ListCopyMst.Count = 0 Then
                        sTmp = "'' AS HIN_BNR_CD2 "
                    Else
                        sTmp = PI_ColNm
                    End If
                Case "HIN_BNR_CD3"
                    ListCopyMst = (From copyMst As typeCopyMst In PI_ListCopyMst Where copyMst.sTableNm = "M51_HIN_BNR" Select copyMst).ToList
                    If ListCopyMst.Count = 0 Then
                        sTmp = "'' AS HIN_BNR_CD3 "
                    Else
                        sTmp = PI_ColNm
                    End If
                Case "TOKSK_CD"
                    ListCopyMst = (From copyMst As typeCopyMst In PI_ListCopyMst Where copyMst.sTableNm = "M32_TOKSK" Select copyMst).ToList
                    If ListCopyMst.Count = 0 Then
                        sTmp = "'' AS TOKSK_CD "
                    Else
                        sTmp = PI_ColNm
                    End If
                Case "SIRSK_CD"
                    ListCopyMst = (From copyMst As typeCopyMst In PI_ListCopyMst Where copyMst.sTableNm = "M42_SIRSK" Select copyMst).ToList
                    If ListCopyMst.Count = 0 Then
                        sTmp = "'' AS SIRSK_CD "
                    Else
                        sTmp = PI_ColNm
                    End If
                Case "SEIBI_BNR_CD"
                    ListCopyMst = (From copyMst As typeCopyMst In PI_ListCopyMst Where copyMst.sTableNm = "M72_SEIBI_BNR" Select copyMst).ToList
                    If ListCopyMst.Count = 0 Then
                        sTmp = "'' AS SEIBI_BNR_CD "
                    Else
                        sTmp = PI_ColNm
                    End If
                ' The ENDS_ and ENDU_ day columns are blanked and their TNK_NUKI amounts zeroed on
                ' every copy, together with HINDO and CNTER.
                Case "ENDS_DAY", "ENDU_DAY", "INPMAN"
                    sTmp = "'' AS " & PI_ColNm
                Case "ENDS_TNK_NUKI", "ENDU_TNK_NUKI", "HINDO", "CNTER"
                    sTmp = "0 AS " & PI_ColNm
                Case Else
                    sTmp = PI_ColNm
            End Select

Exit_Function:
            sReadValue = sTmp
        Catch ex As Exception
            Dim MyStackTrace As New StackTrace
            Dim sf As StackFrame = MyStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return sReadValue

    End Function

    ''' <summary>
    ''' M20 事業所の追加時のSQL文の組み立て
    ''' </summary>
    ''' <param name="PI_ListCopyMst">複写するマスタのリスト</param>
    ''' <param name="PI_ColNm">出力内容を制御するカラムの列名</param>
    ''' <returns></returns>
    Private Function MakeSql_M20_JIGYOUSYO(ByVal PI_ListCopyMst As List(Of typeCopyMst), ByVal PI_ColNm As String, ByVal PO_ErrMsg As String) As String
        ' SOUKO_CD of M20_JIGYOUSYO falls back to m_DefMstCd.SOUKO_CD when M50_SOUKO is not being
        ' copied, and the KOZA_CD_ columns fall back to '' when M24_KOZA is not. In
        ' FncMakeDefaultData's run M50_SOUKO is listed, so SOUKO_CD keeps the template value.
        Dim sReadValue As String = ""
        Dim sTmp As String = ""
        Dim ListCopyMst As New List(Of typeCopyMst)


        Try

            Select Case PI_ColNm
                Case "SOUKO_CD"
                    ListCopyMst = (From copyMst As typeCopyMst In PI_ListCopyMst Where copyMst.sTableNm = "M50_SOUKO" Select copyMst).ToList
                    If ListCopyMst.Count = 0 Then
                        sTmp = "'" & m_DefMstCd.SOUKO_CD & "' AS SOUKO_CD "
                    Else
                        sTmp = PI_ColNm
                    End If
                Case "KOZA_CD_1"
                    ListCopyMst = (From copyMst As typeCopyMst In PI_ListCopyMst Where copyMst.sTableNm = "M24_KOZA" Select copyMst).ToList
                    If ListCopyMst.Count = 0 Then
                        sTmp = "'' AS SOUKO_CD "
                    Else
                        sTmp = PI_ColNm
                    End If
                Case "KOZA_CD_2"
                    ListCopyMst = (From copyMst As typeCopyMst In PI_ListCopyMst Where copyMst.sTableNm = "M24_KOZA" Select copyMst).ToList
                    If ListCopyMst.Count = 0 Then
                        sTmp = "'' AS KOZA_CD_2 "
                    Else
                        sTmp = PI_ColNm
                    End If
                Case "KOZA_CD_3"
                    ListCopyMst = (From copyMst As typeCopyMst In PI_ListCopyMst Where copyMst.sTableNm = "M24_KOZA" Select copyMst).ToList
                    If ListCopyMst.Count = 0 Then
                        sTmp = "'' AS KOZA_CD_3 "
                    Else
                        sTmp = PI_ColNm
                    End If
                Case "KOZA_CD_4"
                    ListCopyMst = (From copyMst As typeCopyMst In PI_ListCopyMst Where copyMst.sTableNm = "M24_KOZA" Select copyMst).ToList
                    If ListCopyMst.Count = 0 Then
                        sTmp = "'' AS KOZA_CD_4 "
                    Else
                        sTmp = PI_ColNm
                    End If
                Case "CNTER"
                    sTmp = "0 AS " & PI_ColNm
                Case "INPMAN"
                    sTmp = "'' AS " & PI_ColNm
                Case Else
                    sTmp = PI_ColNm
            End Select


Exit_Function:
            sReadValue = sTmp
        Catch ex As Exception
            Dim MyStackTrace As New StackTrace
            Dim sf As StackFrame = MyStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return sReadValue

    End Function

    ''' <summary>
    ''' M28の追加時のSQL文の組み立て
    ''' </summary>
    ''' <param name="PI_ListCopyMst">複写するマスタのリスト</param>
    ''' <param name="PI_ColNm">出力内容を制御するカラムの列名</param>
    ''' <returns></returns>
    Private Function MakeSql_M28_BUKA(ByVal PI_ListCopyMst As List(Of typeCopyMst), ByVal PI_ColNm As String, ByVal PO_ErrMsg As String) As String
        ' In M28_BUKA only JIGYOU_CD depends on another master, M20_JIGYOUSYO. CNTER is zeroed,
        ' INPMAN is blanked, and every other column copies unchanged.
        Dim sReadValue As String = ""
        Dim sTmp As String = ""
        Dim ListCopyMst As New List(Of typeCopyMst)

        Try

            Select Case PI_ColNm
                Case "JIGYOU_CD"
                    ListCopyMst = (From copyMst As typeCopyMst In PI_ListCopyMst Where copyMst.sTableNm = "M20_JIGYOUSYO" Select copyMst).ToList
                    If ListCopyMst.Count = 0 Then
                        sTmp = "'" & m_DefMstCd.JIGYO_CD & "' AS JIGYOU_CD "
                    Else
                        sTmp = PI_ColNm
                    End If
                Case "CNTER"
                    sTmp = "0 AS " & PI_ColNm
                Case "INPMAN"
                    sTmp = "'' AS " & PI_ColNm
                Case Else
                    sTmp = PI_ColNm
            End Select

Exit_Function:
            sReadValue = sTmp
        Catch ex As Exception
            Dim MyStackTrace As New StackTrace
            Dim sf As StackFrame = MyStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return sReadValue

    End Function

    ''' <summary>
    ''' M29の追加時のSQL文の組み立て
    ''' </summary>
    ''' <param name="PI_ListCopyMst">複写するマスタのリスト</param>
    ''' <param name="PI_ColNm">出力内容を制御するカラムの列名</param>
    ''' <returns></returns>
    Private Function MakeSql_M29_TANTO(ByVal PI_ListCopyMst As List(Of typeCopyMst), ByVal PI_ColNm As String, ByVal PO_ErrMsg As String) As String
        ' BUKA_CD falls back to m_DefMstCd.BUKA_CD when M28_BUKA is not in the list.
        ' FncMakeDefaultData's list contains M28_BUKA, so the template value is kept there.
        Dim sReadValue As String = ""
        Dim sTmp As String = ""
        Dim ListCopyMst As New List(Of typeCopyMst)

        Try

            Select Case PI_ColNm
                Case "BUKA_CD"
                    ListCopyMst = (From copyMst As typeCopyMst In PI_ListCopyMst Where copyMst.sTableNm = "M28_BUKA" Select copyMst).ToList
                    If ListCopyMst.Count = 0 Then
                        sTmp = "'" & m_DefMstCd.BUKA_CD & "' AS BUKA_CD "
                    Else
                        sTmp = PI_ColNm
                    End If
                Case "CNTER"
                    sTmp = "0 AS " & PI_ColNm
                Case "INPMAN"
                    sTmp = "'' AS " & PI_ColNm
                Case Else
                    sTmp = PI_ColNm
            End Select

Exit_Function:
            sReadValue = sTmp
        Catch ex As Exception
            Dim MyStackTrace As New StackTrace
            Dim sf As StackFrame = MyStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return sReadValue
    End Function

    ''' <summary>
    ''' M71の追加時のSQL文の組み立て
    ''' </summary>
    ''' <param name="PI_ListCopyMst">複写するマスタのリスト</param>
    ''' <param name="PI_ColNm">出力内容を制御するカラムの列名</param>
    ''' <returns></returns>
    Private Function MakeSql_M71_SEIBI_TANKA(ByVal PI_ListCopyMst As List(Of typeCopyMst), ByVal PI_ColNm As String, ByVal PO_ErrMsg As String) As String
        ' SIRSK_CD is blanked unless M42_SIRSK is copied in the same run; CNTER and INPMAN follow
        ' the same reset as the other tables.
        Dim sReadValue As String = ""
        Dim sTmp As String = ""
        Dim ListCopyMst As New List(Of typeCopyMst)

        Try

            Select Case PI_ColNm
                Case "SIRSK_CD"
                    ListCopyMst = (From copyMst As typeCopyMst In PI_ListCopyMst Where copyMst.sTableNm = "M42_SIRSK" Select copyMst).ToList
                    If ListCopyMst.Count = 0 Then
                        sTmp = "'' AS SIRSK_CD "
                    Else
                        sTmp = PI_ColNm
                    End If
                Case "CNTER"
                    sTmp = "0 AS " & PI_ColNm
                Case "INPMAN"
                    sTmp = "'' AS " & PI_ColNm
                Case Else
                    sTmp = PI_ColNm
            End Select

Exit_Function:
            sReadValue = sTmp
        Catch ex As Exception
            Dim MyStackTrace As New StackTrace
            Dim sf As StackFrame = MyStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return sReadValue

    End Function

    ''' <summary>
    ''' M63_SEQSK_ZAN　請求先残高登録マスタを作成　請求実行台帳作成時にデータが作成される
    ''' </summary>
    ''' <param name="PI_CopyKaisyaCd"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Private Function SetM63_SEQSK_ZANK(ByVal PI_CopyKaisyaCd As String, ByRef PO_ErrMsg As String) As Integer
        ' Called from FncMakeCopyMst right after M32_TOKSK is copied. It inserts one M63_SEQSK_ZAN
        ' row per template row, carrying only KAISYA_CD and SEQSK_CD, so any other column takes
        ' its database default. No delete precedes the insert, so rows the new company already has
        ' here are kept. Returns 0 or -255.
        Dim Sql As New StringBuilder
        Dim RtnInt As Integer = -255


        Try
            PO_ErrMsg = ""

            Sql.Length = 0
            Sql.AppendLine("INSERT INTO M63_SEQSK_ZAN( ")
            Sql.AppendLine("KAISYA_CD, ")
            Sql.AppendLine("SEQSK_CD ")
            Sql.AppendLine(")SELECT ")
            Sql.AppendLine("'" & Replace(m_NewKaisyaCd, "'", "''") & "' AS KAISYA_CD, ")
            Sql.AppendLine("SEQSK_CD ")
            Sql.AppendLine("FROM M63_SEQSK_ZAN ")
            Sql.AppendLine("WHERE KAISYA_CD = '" & Replace(PI_CopyKaisyaCd, "'", "''") & "' ")
            If FK01.gcnnMain.RunSql(Sql.ToString) <> 0 Then
                PO_ErrMsg = "請求先残高登録マスタの追加に失敗しました"
                GoTo Exit_Function
            End If

            RtnInt = 0

        Catch ex As Exception
            Dim MyStackTrace As New StackTrace
            Dim sf As StackFrame = MyStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

Exit_Function:
        Return RtnInt
    End Function

    ''' <summary>
    ''' Works like SetM63_SEQSK_ZANK, but for M64_SIHSK_ZAN, and is called after M42_SIRSK is
    ''' copied. Only KAISYA_CD and SIHSK_CD are copied, with no delete first, and it returns 0 on
    ''' success and -255 otherwise.
    ''' </summary>
    Private Function SetM64_SIHSK_ZAN(ByVal PI_CopyKaisyaCd As String, ByRef PO_ErrMsg As String) As Integer
        Dim Sql As New StringBuilder
        Dim RtnInt As Integer = -255

        Try
            PO_ErrMsg = ""

            Sql.Length = 0
            Sql.AppendLine("INSERT INTO M64_SIHSK_ZAN( ")
            Sql.AppendLine("KAISYA_CD, ")
            Sql.AppendLine("SIHSK_CD ")
            Sql.AppendLine(")SELECT ")
            Sql.AppendLine("'" & Replace(m_NewKaisyaCd, "'", "''") & "' AS KAISYA_CD, ")
            Sql.AppendLine("SIHSK_CD ")
            Sql.AppendLine("FROM M64_SIHSK_ZAN ")
            Sql.AppendLine("WHERE KAISYA_CD = '" & Replace(PI_CopyKaisyaCd, "'", "''") & "' ")
            If FK01.gcnnMain.RunSql(Sql.ToString) <> 0 Then
                PO_ErrMsg = "支払先残高登録マスタの追加に失敗しました"
                GoTo Exit_Function
            End If

            RtnInt = 0

        Catch ex As Exception
            Dim MyStackTrace As New StackTrace
            Dim sf As StackFrame = MyStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

Exit_Function:
        Return RtnInt
    End Function

    ''' <summary>
    ''' M53_SOUKO_HIN 倉庫毎商品コードの作成
    ''' にデータが作成される
    ''' </summary>
    ''' <param name="PI_CopyKaisyaCd"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Private Function SetM53_SOUKO_HIN(ByVal PI_CopyKaisyaCd As String, ByRef PO_ErrMsg As String) As Integer
        ' Copies the template's warehouse and item pairs under the new company code. Existing rows
        ' of the new company are removed first.
        Dim Sql As New StringBuilder
        ' Called after M52_HIN is copied; returns 0 on success, otherwise -255 with PO_ErrMsg set.
        Dim RtnInt As Integer = -255


        Try
            PO_ErrMsg = ""

            ' The delete passes m_NewKaisyaCd through the @KAISYA_CD parameter instead of building
            ' it into the statement text.
            If FK01.gcnnMain.RunSqlPrm("DELETE FROM M53_SOUKO_HIN WHERE KAISYA_CD = @KAISYA_CD", 0, "@KAISYA_CD", m_NewKaisyaCd) <> 0 Then
                PO_ErrMsg = "テーブル削除に失敗しました"
                GoTo Exit_Function
            End If

            ' Only the three key columns are copied, so any other M53_SOUKO_HIN columns take their
            ' database defaults.
            Sql.Length = 0
            Sql.AppendLine("INSERT INTO M53_SOUKO_HIN( ")
            Sql.AppendLine("KAISYA_CD, ")
            Sql.AppendLine("SOUKO_CD, ")
            Sql.AppendLine("HIN_CD ")
            Sql.AppendLine(")SELECT ")
            Sql.AppendLine("'" & Replace(m_NewKaisyaCd, "'", "''") & "' AS KAISYA_CD, ")
            Sql.AppendLine("SOUKO_CD, ")
            Sql.AppendLine("HIN_CD ")
            Sql.AppendLine("FROM M53_SOUKO_HIN ")
            Sql.AppendLine("WHERE KAISYA_CD = '" & Replace(PI_CopyKaisyaCd, "'", "''") & "' ")
            If FK01.gcnnMain.RunSql(Sql.ToString) <> 0 Then
                PO_ErrMsg = "倉庫商品登録マスタの追加に失敗しました"
                GoTo Exit_Function
            End If

            ' Reached only when both the delete and the insert succeeded.
            RtnInt = 0

        Catch ex As Exception
            Dim MyStackTrace As New StackTrace
            Dim sf As StackFrame = MyStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

Exit_Function:
        Return RtnInt
    End Function

End Module
