''' <summary>出力項目選択(エクスポート)の選択列と並べ替え</summary>
Public Module FK12
    ''' <summary>
    ''' Excel cell format chosen for each export column through gtypExpCol.XlsDataType.
    ''' </summary>
    Public Enum enmExpExcelFormat
        xlGeneral = 1
        xlText = 2
        xlYmd = 3
        xlYm = 4
        xl99ToDD = 5
    End Enum

    ''' <summary>
    ''' One exportable column: the Japanese heading, the SQL column, the name it is saved under, its
    ''' Excel format, a format string and a count of decimal places.
    ''' </summary>
    Public Structure gtypExpCol
        Dim JpnColNm As String
        Dim SqlColNm As String
        Dim SaveColNm As String
        Dim XlsDataType As enmExpExcelFormat
        Dim FormatStr As String
        Dim SyosuKeta As Integer
    End Structure

    ''' <summary>選択候補(編集用・ピボット用)と出力ファイル名</summary>
    Public gusrFK12_ColEdit As List(Of gtypExpCol)
    Public gusrFK12_ColPivt As List(Of gtypExpCol)
    Public gstrFK12_ExportFileNm As String

    Public gusrFK12_ColSelect() As gtypExpCol
    ''' <summary>
    ''' Three sort slots, initialised empty and paired by index with gstrFK12_SortType.
    ''' </summary>
    Public gintFK12_SortCol() As String = {"", "", ""}
    Public gstrFK12_SortType() As String = {"", "", ""}
End Module

''' <summary>ユーザー条件(C15_UNYO の Joken{番号}_{項目})の番号と行</summary>
Public Module FK12_Joken
    ''' <summary>
    ''' Only rows with an empty TAN_CD are read. LIKE narrows by prefix on the server, and Read then
    ''' checks the exact prefix and suffix, because '_' in a LIKE pattern matches any character.
    ''' </summary>
    Private Const C_SQL As String = "SELECT UNYO_KEY, UNYO_VAL FROM C15_UNYO WHERE KAISYA_CD = @KAI AND PG_ID = @PG AND TAN_CD = '' AND UNYO_KEY LIKE @KEY"

    ''' <summary>UNYO_KEY が PI_Pre で始まり PI_Suf で終わる行。0：あり、15：なし</summary>
    Private Function Read(ByVal PI_Pre As String, ByVal PI_Suf As String, ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        PO_ds = New DataSet
        If gcnnMain.ExecuteAdapterPrm(C_SQL, PO_ds, "@KAI", gstrKaiCd, "@PG", gstrPgID, "@KEY", PI_Pre & "%") < 0 Then
            PO_ErrMsg = "運用設定マスタの読み込みに失敗しました。"
            Return -255
        End If
        ' Select() returns a separate array, so rows can be marked deleted while looping.
        ' AcceptChanges then drops them, so Rows.Count counts only the matches.
        For Each dr As DataRow In PO_ds.Tables(0).Select()
            If Not (CStr(dr!UNYO_KEY).StartsWith(PI_Pre) AndAlso CStr(dr!UNYO_KEY).EndsWith(PI_Suf)) Then dr.Delete()
        Next
        PO_ds.AcceptChanges()
        Return If(PO_ds.Tables(0).Rows.Count = 0, 15, 0)
    End Function

    ''' <summary>条件名の番号。0：あり、15：なし</summary>
    Public Function GetJokenNo(ByVal PI_JokenNm As String, ByRef PO_JokenNo As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim ds As DataSet = Nothing
        Dim iRtn As Integer = Read("Joken", "_JokenNm", ds, PO_ErrMsg)
        If iRtn <> 0 Then Return iRtn
        For Each dr As DataRow In ds.Tables(0).Rows
            If CStr(dr!UNYO_VAL) = PI_JokenNm Then
                ' Mid from position 6 skips the five letters of "Joken": "Joken12_JokenNm" gives
                ' "12_JokenNm", and the part before the first '_' gives 12. The first row with a
                ' matching name wins.
                PO_JokenNo = CInt(Split(Mid(CStr(dr!UNYO_KEY), 6), "_")(0))
                Return 0
            End If
        Next
        Return 15
    End Function

    ''' <summary>使われている最大の条件番号 + 1</summary>
    Public Function GetNewJokenNo(ByRef PO_JokenNo As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim ds As DataSet = Nothing
        ' Not found (15) is not below zero, so with no saved conditions the result is 1; with keys
        ' for numbers 1 and 4 it is 5.
        If Read("Joken", "_JokenNm", ds, PO_ErrMsg) < 0 Then Return -255
        PO_JokenNo = 1
        For Each dr As DataRow In ds.Tables(0).Rows
            PO_JokenNo = Math.Max(PO_JokenNo, CInt(Split(Mid(CStr(dr!UNYO_KEY), 6), "_")(0)) + 1)
        Next
        Return 0
    End Function

    ''' <summary>担当者が前回使った条件名(C15_UNYO の ZenkaiJokenNm)、なければ PI_Default</summary>
    Public Function ReadZenkaiNm(ByRef PO_JokenNm As String, ByVal PI_Default As String, ByRef PO_ErrMsg As String) As Integer
        Dim v As String = ""
        Dim iRtn As Integer = FK01_GetUnyoInfoOne(gstrPgID, gstrInpMan, "ZenkaiJokenNm", v, PO_ErrMsg)
        If iRtn < 0 Then Return iRtn
        ' A not-found return and an empty stored value both fall back to PI_Default.
        PO_JokenNm = If(iRtn = 0 AndAlso v <> "", v, PI_Default)
        Return 0
    End Function

    ''' <summary>PI_KeyPre で始まる行(UNYO_KEY, UNYO_VAL)。0：あり、15：なし</summary>
    Public Function ReadUserJoken(ByVal PI_KeyPre As String, ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' An empty suffix passes every EndsWith check, so only the prefix filters.
        Return Read(PI_KeyPre, "", PO_ds, PO_ErrMsg)
    End Function
End Module
