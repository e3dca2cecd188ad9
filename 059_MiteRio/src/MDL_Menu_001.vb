''' <summary>
''' Database helpers for the menu. They load the company's in-use programs with the login user's
''' permissions, prune the operation log, read title colours from an ini file and delete a company's
''' rows. GetKaisyaTables and DeleteKaisyaRows work as a pair. The first lists every table with a
''' KAISYA_CD column from the SQL Server catalogue. The caller filters that list and passes it to
''' the second, which deletes inside one transaction on gcnnMain. The menu reads m_dsPg by key, so
''' ReadC12_PROGRAM must run before those lookups.
''' </summary>
Module MDL_Menu_001
    ''' <summary>Programs in use for this company (PG_ID is the key), with the login user's permission (-1: none).</summary>
    Public m_dsPg As DataSet

    Public Function ReadC12_PROGRAM(ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        m_dsPg = New DataSet
        ' The LEFT JOIN keeps programs with no permission row for this user, and ISNULL gives them
        ' -1. Only a negative result counts as failure here.
        If gcnnMain.ExecuteAdapterPrm("SELECT C12.PG_ID, C12.PG_NM, C12.KYOKA_KBN, ISNULL(M30.KYOKA_KBN, -1) AS KYOKA_KBN_Login FROM C12_PROGRAM AS C12 " &
                                      "LEFT JOIN M30_KENGEN AS M30 ON M30.KAISYA_CD = C12.KAISYA_CD AND M30.PG_ID = C12.PG_ID AND M30.TAN_CD = @TAN_CD " &
                                      "WHERE C12.KAISYA_CD = @KAISYA_CD AND C12.SIYO_KBN = 1", m_dsPg, "@TAN_CD", gstrInpMan, "@KAISYA_CD", gstrKaiCd) < 0 Then
            PO_ErrMsg = "プログラムマスタの読み込みに失敗しました。"
            Return -255
        End If
        ' The PG_ID key lets callers use Rows.Find, which throws on a table without a primary key.
        m_dsPg.Tables(0).PrimaryKey = {m_dsPg.Tables(0).Columns("PG_ID")}
        Return 0
    End Function

    ''' <summary>Deletes this company's operation log older than LOGSAVE_MONTH months (3 when unset; 0 keeps all).</summary>
    Public Sub OpeLog_Delete()
        Dim strVal As String = "3", strMsg As String = ""
        FK01_GetUnyoInfoOne("", "", "LOGSAVE_MONTH", strVal, strMsg)
        ' Val returns 0 for non-numeric text, so such a setting also keeps every log. The preset 3
        ' stands if the lookup leaves strVal unchanged.
        If Val(strVal) <= 0 Then Exit Sub
        ' Rows dated before the date of now minus that many months are deleted, and the cutoff is
        ' formatted invariantly as yyyy/MM/dd. The return code is not checked.
        gcnnMain.RunSqlPrm("DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = @KAISYA_CD AND OPE_DATE < @OPE_DATE", 0, "@KAISYA_CD", gstrKaiCd,
                           "@OPE_DATE", Now.AddMonths(-CInt(Val(strVal))).ToString("yyyy/MM/dd", Globalization.DateTimeFormatInfo.InvariantInfo))
    End Sub

    ''' <summary>Title colours from FkHanbai.ini, as the common form base reads them.</summary>
    Public Sub SetTitleColor_FromIni(ByVal PI_Label As Label)
        Dim strIni As String = "", strColor As String = ""
        If Com05_PathBuild(gstrRegDirNm, "FkHanbai.ini", strIni) <> 0 Then Exit Sub
        Try
            ' FromHtml throws on a malformed value. The empty Catch then keeps whatever colour is
            ' already set and skips the fore colour.
            If Com05_IniGet(strIni, "FRM_COM01", "TitleColorBack", strColor) = 0 Then PI_Label.BackColor = ColorTranslator.FromHtml(strColor)
            If Com05_IniGet(strIni, "FRM_COM01", "TitleColorFore", strColor) = 0 Then PI_Label.ForeColor = ColorTranslator.FromHtml(strColor)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>The tables that hold KAISYA_CD, read from the database's own catalogue.</summary>
    Public Function GetKaisyaTables(ByRef PO_Tables As List(Of String), ByRef PO_ErrMsg As String) As Integer
        Dim ds As New DataSet
        PO_ErrMsg = ""
        PO_Tables = New List(Of String)
        If gcnnMain.ExecuteAdapter("SELECT t.name AS table_name FROM sys.tables AS t INNER JOIN sys.columns AS c ON c.object_id = t.object_id " &
                                   "WHERE c.name = 'KAISYA_CD' ORDER BY t.name", ds) <> Com01Def.Com01Err.Ok Then
            PO_ErrMsg = "テーブル一覧の取得に失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
            Return -255
        End If
        ' An empty result gives an empty list and a return of 0.
        For Each dr As DataRow In ds.Tables(0).Rows
            PO_Tables.Add(CStr(dr("table_name")))
        Next
        Return 0
    End Function

    ''' <summary>Deletes the company's rows from each of the tables in one transaction.</summary>
    Public Function DeleteKaisyaRows(ByVal PI_KaisyaCd As String, ByVal PI_Tables As List(Of String), ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        If gcnnMain.BeginTrans() <> Com01Def.Com01Err.Ok Then
            PO_ErrMsg = "トランザクションの開始に失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
            Return -255
        End If
        For Each strTable As String In PI_Tables
            ' Table names come from the catalogue list and are joined into the SQL text, while the
            ' company code goes as a parameter. The first failure rolls back every earlier delete.
            If gcnnMain.RunSqlPrm("DELETE FROM " & strTable & " WHERE KAISYA_CD = @KAISYA_CD", 0, "@KAISYA_CD", PI_KaisyaCd) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = strTable & "の削除に失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
                gcnnMain.RollBack()
                Return -255
            End If
        Next
        ' An empty table list still commits an empty transaction and returns 0. A failed commit
        ' also rolls back, so no transaction stays open.
        If gcnnMain.Commit() <> Com01Def.Com01Err.Ok Then
            PO_ErrMsg = "データの削除に失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
            gcnnMain.RollBack()
            Return -255
        End If
        Return 0
    End Function
End Module
