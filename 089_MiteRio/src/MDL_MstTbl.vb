Imports System.Reflection

''' <summary>Parameterised reads and writes of master rows for the master classes. A map lists "FIELD=COLUMN" (or "FIELD" when both are named alike), keys first.</summary>
Friend Module MDL_MstTbl

    ''' <summary>
    ''' Splits the map on commas into {field, column} pairs in map order; an entry without "=" uses
    ''' its one name for both. Only the whole entry is trimmed, so "CD = HIN_CD" keeps the spaces
    ''' beside "=". Example: "CD=HIN_CD,NM" gives {"CD","HIN_CD"} and {"NM","NM"}.
    ''' </summary>
    Private Function Pairs(ByVal PI_Map As String) As String()()
        Return PI_Map.Split(","c).Select(Function(s) If(s.Contains("="), s.Trim.Split("="c), {s.Trim, s.Trim})).ToArray
    End Function

    ''' <summary>
    ''' Turns a result-column value into a value of the target field's type.
    ''' </summary>
    Private Function ToField(ByVal PI_Val As Object, ByVal PI_Type As Type) As Object
        ' String has no parameterless constructor, so a null column becomes "" for strings and the
        ' type's default (0, False, the zero enum value) otherwise.
        If PI_Val Is DBNull.Value Then Return If(PI_Type Is GetType(String), "", Activator.CreateInstance(PI_Type))
        ' Blank text bound for a non-string field also becomes the default, so "  " into an
        ' Integer gives 0 rather than a conversion error.
        If PI_Type IsNot GetType(String) AndAlso TypeOf PI_Val Is String AndAlso CStr(PI_Val).Trim = "" Then Return Activator.CreateInstance(PI_Type)
        ' Enums go through CInt first, because Convert.ChangeType cannot produce an enum.
        If PI_Type.IsEnum Then Return [Enum].ToObject(PI_Type, CInt(PI_Val))
        ' Dates bound for strings use a fixed pattern with invariant culture, so the text does not
        ' depend on the machine's regional settings.
        If PI_Type Is GetType(String) AndAlso TypeOf PI_Val Is Date Then Return CDate(PI_Val).ToString("yyyy/MM/dd HH:mm:ss", Globalization.DateTimeFormatInfo.InvariantInfo)
        ' Anything else goes through Convert.ChangeType, which throws on an impossible conversion;
        ' MstRead does not catch it.
        Return Convert.ChangeType(PI_Val, PI_Type)
    End Function

    ''' <summary>Reads the rows of PI_Sql into PO_List: 0 read, 15 no rows, -255 failed.</summary>
    Friend Function MstRead(Of T As Structure)(ByVal PI_Com01 As Com01, ByVal PI_Sql As String, ByVal PI_Map As String, ByVal PO_List As List(Of T), ByRef PO_ErrMsg As String, ByVal PI_TblNm As String, ParamArray PI_Prm() As Object) As Integer
        Dim ds As New DataSet
        PO_ErrMsg = ""
        ' The list is emptied first, so after a failure or an empty result it holds no rows.
        PO_List.Clear()
        ' The company code is always sent as @KAISYA_CD, and the caller's PI_Prm follows as a flat
        ' name, value, name, value sequence.
        Select Case PI_Com01.ExecuteAdapterPrm(PI_Sql, ds, New Object() {"@KAISYA_CD", FK01.gstrKaiCd}.Concat(PI_Prm).ToArray)
            ' Any result below Ok is a failure, while Inv (no rows) is returned unchanged and has
            ' no message.
            Case Is < Com01Def.Com01Err.Ok
                PO_ErrMsg = PI_TblNm & "の読み込みに失敗しました。"
                Return -255
            Case Com01Def.Com01Err.Inv
                Return Com01Def.Com01Err.Inv
        End Select
        For Each row As DataRow In ds.Tables(0).Rows
            ' The new struct is boxed once so that Initialize and every SetValue act on the same
            ' copy; on an unboxed structure they would change temporary copies.
            Dim o As ValueType = New T
            Dim ini As MethodInfo = GetType(T).GetMethod("Initialize")
            ' When T has an Initialize method, it runs first with each parameter's default value,
            ' so fields missing from the map keep the values it sets.
            ini?.Invoke(o, ini.GetParameters.Select(Function(p) p.DefaultValue).ToArray)
            For Each p In Pairs(PI_Map)
                ' Each map field must be a public field of T and each column must be in the
                ' result, or this row throws.
                Dim fi As FieldInfo = GetType(T).GetField(p(0))
                fi.SetValue(o, ToField(row(p(1)), fi.FieldType))
            Next
            ' Unboxing copies the filled struct into the list.
            PO_List.Add(CType(o, T))
        Next
        Return 0
    End Function

    ''' <summary>Adds (PI_Ins) or updates the row of PI_Struct; the first PI_KeyCnt map entries are its key. 0 done, -100 key taken, -115 locked, -150 gone, -255 failed.</summary>
    Friend Function MstWrite(ByVal PI_Com01 As Com01, ByVal PI_Tbl As String, ByVal PI_Map As String, ByVal PI_KeyCnt As Integer, ByVal PI_Struct As Object, ByVal PI_Ins As Boolean, ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String, ByVal PI_TblNm As String) As Integer
        ' rtn starts at -255, so any result of RunSqlPrm not handled below stays a failure.
        Dim ps = Pairs(PI_Map), prm As New List(Of Object) From {"@KAISYA_CD", FK01.gstrKaiCd}, n As Integer, rtn As Integer = -255
        ' The key text is used only in error messages.
        Dim key As String = String.Join("、", ps.Take(PI_KeyCnt).Select(Function(p) CStr(PI_Struct.GetType.GetField(p(0)).GetValue(PI_Struct))))
        For i As Integer = 0 To ps.Length - 1
            ' Map entry i is bound as @P{i}, enums as integers. With map "CD,NM,KBN", key count 1,
            ' CD is @P0, NM @P1 and KBN @P2.
            Dim v As Object = PI_Struct.GetType.GetField(ps(i)(0)).GetValue(PI_Struct)
            prm.AddRange({"@P" & i, If(v IsNot Nothing AndAlso v.GetType.IsEnum, CInt(v), v)})
        Next
        Dim sql As String
        If PI_Ins Then
            ' An insert sets both date columns to the server's time and starts CNTER at 0.
            sql = "INSERT INTO " & PI_Tbl & " (KAISYA_CD, " & String.Join(", ", ps.Select(Function(p) p(1))) & ", TRK_YMD, MNT_YMD, INPMAN, CNTER) VALUES (@KAISYA_CD, " &
                  String.Join(", ", ps.Select(Function(p, i) "@P" & i)) & ", GETDATE(), GETDATE(), @INPMAN, 0)"
        Else
            ' An update sets only the non-key entries; i + PI_KeyCnt keeps each @P number equal to
            ' its map position, giving "NM = @P1, KBN = @P2 … WHERE … AND CD = @P0". CNTER is
            ' incremented, which is the count MstLock compares.
            sql = "UPDATE " & PI_Tbl & " SET " & String.Join(", ", ps.Skip(PI_KeyCnt).Select(Function(p, i) p(1) & " = @P" & (i + PI_KeyCnt))) &
                  ", MNT_YMD = GETDATE(), INPMAN = @INPMAN, CNTER = CNTER + 1 WHERE KAISYA_CD = @KAISYA_CD" & String.Concat(ps.Take(PI_KeyCnt).Select(Function(p, i) " AND " & p(1) & " = @P" & i))
        End If
        ' A non-Nothing INPMAN field on the struct takes priority over the global user; an empty
        ' string is still used as is.
        prm.AddRange({"@INPMAN", If(PI_Struct.GetType.GetField("INPMAN")?.GetValue(PI_Struct), FK01.gstrInpMan)})
        ' The transaction is opened here only when PI_CanCommit is set; otherwise the caller must
        ' commit or roll back.
        If PI_CanCommit AndAlso PI_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
            PO_ErrMsg = "トランザクションの開始に失敗しました。"
            Return -255
        End If
        Select Case PI_Com01.RunSqlPrm(sql, n, prm.ToArray)
            Case Com01Def.Com01Err.PrKeyErr
                PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。" : rtn = -100
            Case Com01Def.Com01Err.LockErr
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新できませんでした。" : rtn = -115
            Case Com01Def.Com01Err.Ok
                ' Ok with zero rows affected means the keyed row was not there, which gives -150.
                If n = 0 Then PO_ErrMsg = "他の端末または他の処理により削除されています。" : rtn = -150 Else PO_ErrMsg = "" : rtn = 0
            Case Else
                PO_ErrMsg = PI_TblNm & If(PI_Ins, "の追加", "の更新") & "に失敗しました。"
        End Select
        ' Every failure appends the table name and key values to the message.
        If rtn <> 0 Then PO_ErrMsg &= "(" & PI_TblNm & "[" & key & "])"
        ' Only a result of 0 commits; -100, -115, -150 and -255 all roll back.
        If PI_CanCommit Then If rtn = 0 Then PI_Com01.Commit() Else PI_Com01.RollBack()
        Return rtn
    End Function

    ''' <summary>Locks the row with the given key values (column, value, ...) and compares its CNTER unless PI_OldCnter is -1: 0 locked, -100 changed, -150 gone, -255 failed.</summary>
    Friend Function MstLock(ByVal PI_Com01 As Com01, ByVal PI_Tbl As String, ByVal PI_TblNm As String, ByRef PO_ErrMsg As String, ByVal PI_OldCnter As Integer, ParamArray PI_Key() As Object) As Integer
        ' UPDLOCK holds the row until the surrounding transaction ends, so this is meant to run
        ' inside one.
        Dim ds As New DataSet, sql As String = "SELECT CNTER FROM " & PI_Tbl & " WITH (UPDLOCK) WHERE KAISYA_CD = @KAISYA_CD", prm As New List(Of Object) From {"@KAISYA_CD", FK01.gstrKaiCd}
        ' PI_Key is a flat column, value list, and the parameter name uses the even index: ("CD",
        ' x, "SEQ", y) binds @K0 and @K2.
        For i As Integer = 0 To PI_Key.Length - 1 Step 2
            sql &= " AND " & CStr(PI_Key(i)) & " = @K" & i
            prm.AddRange({"@K" & i, PI_Key(i + 1)})
        Next
        ' Only the values (odd positions) go into the message.
        Dim key As String = "(" & PI_TblNm & "[" & String.Join("、", PI_Key.Where(Function(k, i) i Mod 2 = 1)) & "])"
        Select Case PI_Com01.ExecuteAdapterPrm(sql, ds, prm.ToArray)
            Case Com01Def.Com01Err.Ok
                ' Only the first row's CNTER is checked. Since MstWrite increments CNTER on each
                ' update, a different count means the row changed after the caller read it; -1
                ' skips the check.
                If PI_OldCnter = -1 OrElse CInt(ds.Tables(0).Rows(0)("CNTER")) = PI_OldCnter Then PO_ErrMsg = "" : Return 0
                PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。" & key : Return -100
            Case Com01Def.Com01Err.Inv
                PO_ErrMsg = "他の端末または他の処理により削除されています。" & key : Return -150
            ' A lock conflict and any other result both end with -255, each with its own message.
            Case Com01Def.Com01Err.LockErr
                PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。" & key
            Case Else
                PO_ErrMsg = "ロックに失敗しました。" & key
        End Select
        Return -255
    End Function

    ''' <summary>Looks for another row (code PI_CdCol other than PI_Cd) where PI_Where holds for @V: -100 with its code in PO_OthCd, 0 when none, -255 failed.</summary>
    Friend Function MstOther(ByVal PI_Com01 As Com01, ByVal PI_Tbl As String, ByVal PI_CdCol As String, ByVal PI_Where As String, ByVal PI_Cd As String, ByVal PI_Val As String, ByRef PO_OthCd As String, ByRef PO_ErrMsg As String, ByVal PI_TblNm As String) As Integer
        Dim ds As New DataSet
        PO_ErrMsg = "" : PO_OthCd = ""
        ' PI_Where must refer to @V; the query finds rows of this company whose code differs from
        ' PI_Cd, so with "NM = @V" it finds another row with the same name.
        Select Case PI_Com01.ExecuteAdapterPrm("SELECT " & PI_CdCol & " FROM " & PI_Tbl & " WHERE KAISYA_CD = @KAISYA_CD AND " & PI_Where & " AND " & PI_CdCol & " <> @CD", ds, "@KAISYA_CD", FK01.gstrKaiCd, "@V", PI_Val, "@CD", PI_Cd)
            Case Com01Def.Com01Err.Inv
                Return 0
            Case Com01Def.Com01Err.Ok
                ' Only the first row's code is returned.
                PO_OthCd = CStr(ds.Tables(0).Rows(0)(0))
                Return -100
        End Select
        PO_ErrMsg = PI_TblNm & "の読み込みに失敗しました。"
        Return -255
    End Function

    ''' <summary>Deletes the row with the given key values (column, value, ...): 0 done, -150 gone, -255 failed.</summary>
    Friend Function MstDelete(ByVal PI_Com01 As Com01, ByVal PI_Tbl As String, ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String, ByVal PI_TblNm As String, ParamArray PI_Key() As Object) As Integer
        ' The WHERE clause is built from column, value pairs in the same way as in MstLock.
        Dim n As Integer, rtn As Integer = -255, sql As String = "DELETE FROM " & PI_Tbl & " WHERE KAISYA_CD = @KAISYA_CD", prm As New List(Of Object) From {"@KAISYA_CD", FK01.gstrKaiCd}
        For i As Integer = 0 To PI_Key.Length - 1 Step 2
            sql &= " AND " & CStr(PI_Key(i)) & " = @K" & i
            prm.AddRange({"@K" & i, PI_Key(i + 1)})
        Next
        Dim key As String = "(" & PI_TblNm & "[" & String.Join("、", PI_Key.Where(Function(k, i) i Mod 2 = 1)) & "])"
        If PI_CanCommit AndAlso PI_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
            PO_ErrMsg = "トランザクションの開始に失敗しました。"
            Return -255
        End If
        ' A failed statement leaves rtn at -255.
        If PI_Com01.RunSqlPrm(sql, n, prm.ToArray) <> Com01Def.Com01Err.Ok Then
            PO_ErrMsg = PI_TblNm & "の削除に失敗しました。" & key
        ElseIf n = 0 Then
            PO_ErrMsg = "他の端末または他の処理により削除されています。" & key : rtn = -150
        Else
            PO_ErrMsg = "" : rtn = 0
        End If
        ' Only a deletion that removed rows commits; every other result rolls back.
        If PI_CanCommit Then If rtn = 0 Then PI_Com01.Commit() Else PI_Com01.RollBack()
        Return rtn
    End Function

End Module
