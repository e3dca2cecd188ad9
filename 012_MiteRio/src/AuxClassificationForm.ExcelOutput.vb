' Writes the currently selected master table to a new .xlsx workbook and opens it. Each export
' function fetches rows into a DataSet through the form's data-access members, deletes any file
' already at the target path, writes a header row from the caller's column list and then the data
' rows, autofits the columns, saves the file and launches it. The column list drives the layout:
' its order sets column positions, JpnColNm gives the header text, SqlColNm names the DataRow
' field, and XlsDataType together with FormatStr decide whether a cell is numeric or text. The
' three-level item category export writes level-2 and level-3 rows directly beneath their parent.
' ReturnTaisyoName maps the current target to a display name, and Dispose releases the designer
' components.
Imports System.ComponentModel
Imports FarPoint.Win
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread
Imports GrapeCity.Spreadsheet.Data
Imports System.IO
Imports OfficeOpenXml


Partial Public Class AuxClassificationForm
    Inherits MiteRio.FRM_COM01_001

    ' ■□■□ Membars ■□■□ *******************************************************************************

    '-- M21_Tksk --

    ''' <summary>
    ''' Excel作成メソッド（直接テーブルから出力）
    ''' </summary>
    ''' <param name="PI_OutList">出力する項目（List）</param>
    ''' <param name="PI_FileNm">出力するファイル名</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ（out）</param>
    ''' <returns>0：成功、-255:エラー</returns>
    Private Function MakeExcel_Direct(ByRef PI_OutList As List(Of MstDef.gtypMstListKoumoku), ByRef PI_FileNm As String, ByRef PO_ErrMsg As String) As Integer

        Dim dsList As DataSet = Nothing
        Dim intRet As Integer
        Dim ROW As Integer
        Dim pck As ExcelPackage = Nothing
        ' The result starts at -255, so any Exit Try or exception leaves the error code in place.
        ' Only reaching the end of the Try block sets 0.
        MakeExcel_Direct = -255

        Try

            PO_ErrMsg = ""
            dsList = New DataSet

            ' The data source is chosen by m_curTaisyo; the Gotantou case also filters by the
            ' customer code typed in txtTokskCd. The item category levels have no case here; the
            ' hierarchical function below reads those tables.
            Select Case m_curTaisyo
                Case enmTaisyo.CustomerCategory
                    intRet = m_clsTokskBnr.GetTokskBnr(dsList, "", PO_ErrMsg)
                Case enmTaisyo.ShiiresakiCategory
                    intRet = m_clsSirskBnr.GetSirskBnr(dsList, "", PO_ErrMsg)
                Case enmTaisyo.SeibiBnr
                    intRet = m_clsSeibiBnr.GetSeibiBnr(dsList, "", PO_ErrMsg)
                Case enmTaisyo.Haitatu
                    intRet = m_clsHaihen.GetHaihen(FKDef.genmHaihenFl.Haitatu, dsList, "", PO_ErrMsg)
                Case enmTaisyo.ReturnType
                    intRet = m_clsHaihen.GetHaihen(FKDef.genmHaihenFl.Henpin, dsList, "", PO_ErrMsg)
                Case enmTaisyo.Remark
                    intRet = m_clsTekiyou.GetTekiyou(dsList, "", PO_ErrMsg)
                Case enmTaisyo.Tani
                    intRet = m_clsTani.GetTani(dsList, "", PO_ErrMsg)
                Case enmTaisyo.Keisyo
                    intRet = m_clsKeisyo.GetKeisyo(dsList, "", PO_ErrMsg)
                Case enmTaisyo.EstimateRemark
                    intRet = m_clsMiTeki.GetMitTekiyo(dsList, "", PO_ErrMsg)
                Case enmTaisyo.BillingDetailCategory
                    intRet = m_clsSeiqMeiBnr.GetSeiqMeiBnr(dsList, "", PO_ErrMsg)
                Case enmTaisyo.Gotantou
                    intRet = m_clsGotantou.GetGotantou(txtTokskCd.Text, dsList, "", PO_ErrMsg)
            End Select

            ' A negative return is a fetch error. PO_ErrMsg keeps whatever the fetcher wrote, and
            ' the result stays -255.
            If intRet < 0 Then Exit Try

            ' When no rows are found, the user-facing message is set and the function returns -255
            ' without creating a file.
            If intRet = C_NOTFOUND Then
                PO_ErrMsg = "出力するデータがありません"
                Exit Try
            End If

            'ワークシートオープン
            Dim fi As FileInfo = New FileInfo(PI_FileNm)
            ' The old file is deleted so that ExcelPackage starts from an empty workbook instead
            ' of loading the existing one, where adding "Sheet1" again would collide. FileInfo is
            ' recreated because it caches the file's state.
            If fi.Exists Then
                fi.Delete()
                fi = New FileInfo(PI_FileNm)
            End If
            pck = New ExcelPackage(fi)

            Dim WS As ExcelWorksheet = pck.Workbook.Worksheets.Add("Sheet1")

            ROW = 1
            '出力するフィールドは[List(Of MstDef.gtypMstListKoumoku)]にまとめられているのでそれを参照する

            'タイトル行出力
            For i As Integer = 0 To PI_OutList.Count - 1
                ' Row 1 holds the headers. Worksheet columns are 1-based, so list index i maps to
                ' column i+1.
                WS.Cells(ROW, i + 1).Value = PI_OutList(i).JpnColNm

                WS.Column(i + 1).Style.Font.Name = "Meiryo UI"

                ' A column is numeric only when XlsDataType is xlGeneral and FormatStr is
                ' non-empty. For example, xlGeneral with "#,##0" applies that format, while
                ' xlGeneral with "" or any other type gets "@", so values such as codes with
                ' leading zeros stay as typed.
                If PI_OutList(i).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral AndAlso PI_OutList(i).FormatStr <> "" Then
                    WS.Column(i + 1).Style.Numberformat.Format = PI_OutList(i).FormatStr
                Else
                    WS.Column(i + 1).Style.Numberformat.Format = "@"
                End If
            Next i

            'データ明細行出力
            ROW += 1
            ' Data starts at row 2 with one sheet row per row of the first table, and ROW advances
            ' after each one.
            For i As Integer = 0 To dsList.Tables(0).Rows.Count - 1
                Dim drData As DataRow = dsList.Tables(0).Rows(i)

                For j As Integer = 0 To PI_OutList.Count - 1
                    Dim strSqlNm As String = PI_OutList(j).SqlColNm
                    Dim strJpnNm As String = PI_OutList(j).JpnColNm

                    ' This test matches the header-row rule, so each cell's type agrees with its
                    ' column format. Null numerics are written as 0. A value that CDec cannot
                    ' convert throws and ends in the Catch block.
                    If PI_OutList(j).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral And PI_OutList(j).FormatStr <> "" Then
                        '数値の場合
                        If Not drData.IsNull(strSqlNm) Then
                            WS.Cells(ROW, j + 1).Value = CDec(drData(strSqlNm))
                        Else
                            WS.Cells(ROW, j + 1).Value = 0
                        End If
                    Else
                        If Not drData.IsNull(strSqlNm) Then
                            ' Text values are trimmed, and each CR+LF pair becomes one space so
                            ' the value stays on a single line. A null is written as an empty
                            ' string.
                            WS.Cells(ROW, j + 1).Value = Replace(CStr(drData(strSqlNm)).Trim, vbCrLf, " ")
                        Else
                            WS.Cells(ROW, j + 1).Value = ""
                        End If
                    End If
                Next j

                ROW += 1
            Next i

            ' Autofit runs after every row is written, so the widths reflect both headers and
            ' data.
            WS.Cells.AutoFitColumns()

            pck.Save()
            ' After saving, the file is opened with the application associated with its type.
            Process.Start(PI_FileNm)

            dsList.Dispose()
            dsList = Nothing

            MakeExcel_Direct = 0


        Catch ex As Exception
            ' The message combines the exception text with the type and method name taken from
            ' frame 0 of a new stack trace, which is this method.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString() + _
                        vbNewLine + st.GetMethod().Name

        Finally
            ' Finally runs on every path, including Exit Try and exceptions, and releases the
            ' DataSet and the package.
            If dsList IsNot Nothing Then
                dsList.Dispose()
                dsList = Nothing
            End If
            If pck IsNot Nothing Then
                pck.Dispose()
                pck = Nothing
            End If
        End Try

    End Function
    ''' <summary>
    ''' Excel作成メソッド（商品分類3階層の場合、Excelの出し方が変わるため、個別で作成）
    ''' </summary>
    ''' <param name="PI_OutList">出力する項目（List）</param>
    ''' <param name="PI_FileNm">出力するファイル名</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ（out）</param>
    ''' <returns>0：成功、-255:エラー</returns>
    Private Function MakeExcel_Direct_HinBnr(ByRef PI_OutList As List(Of MstDef.gtypMstListKoumoku), ByRef PI_FileNm As String, ByRef PO_ErrMsg As String) As Integer

        ' This function writes the three-level item category tree. Each level-1 row is followed by
        ' its level-2 rows, and each level-2 row by its level-3 rows, all in the same columns. The
        ' result rules match MakeExcel_Direct: -255 until the end is reached, then 0.
        Dim dsList As DataSet = Nothing
        Dim intRet As Integer
        Dim ROW As Integer
        Dim pck As ExcelPackage = Nothing
        MakeExcel_Direct_HinBnr = -255

        Try

            PO_ErrMsg = ""
            dsList = New DataSet

            ' All three levels load into one DataSet as the tables Bnr1, Bnr2 and Bnr3. Only an
            ' empty level 1 stops the export; empty levels 2 or 3 simply produce no child rows.
            intRet = m_clsHinBnr.GetHinBnr("1", dsList, "", "", "Bnr1", PO_ErrMsg)
            If intRet < 0 Then Exit Try
            If intRet = C_NOTFOUND Then
                PO_ErrMsg = "出力するデータがありません"
                Exit Try
            End If

            intRet = m_clsHinBnr.GetHinBnr("2", dsList, "", "", "Bnr2", PO_ErrMsg)
            If intRet < 0 Then Exit Try


            intRet = m_clsHinBnr.GetHinBnr("3", dsList, "", "", "Bnr3", PO_ErrMsg)
            If intRet < 0 Then Exit Try

            'ワークシートオープン
            Dim fi As FileInfo = New FileInfo(PI_FileNm)
            If fi.Exists Then
                fi.Delete()
                fi = New FileInfo(PI_FileNm)
            End If
            pck = New ExcelPackage(fi)

            Dim WS As ExcelWorksheet = pck.Workbook.Worksheets.Add("Sheet1")

            ROW = 1
            '出力するフィールドは[List(Of MstDef.gtypMstListKoumoku)]にまとめられているのでそれを参照する

            'タイトル行出力
            For i As Integer = 0 To PI_OutList.Count - 1
                WS.Cells(ROW, i + 1).Value = PI_OutList(i).JpnColNm

                WS.Column(i + 1).Style.Font.Name = "Meiryo UI"

                If PI_OutList(i).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral AndAlso PI_OutList(i).FormatStr <> "" Then
                    WS.Column(i + 1).Style.Numberformat.Format = PI_OutList(i).FormatStr
                Else
                    WS.Column(i + 1).Style.Numberformat.Format = "@"
                End If
            Next i

            'データ明細行出力
            ROW += 1
            For i As Integer = 0 To dsList.Tables("Bnr1").Rows.Count - 1
                Dim drData As DataRow = dsList.Tables(0).Rows(i)

                For j As Integer = 0 To PI_OutList.Count - 1
                    Dim strSqlNm As String = PI_OutList(j).SqlColNm
                    Dim strJpnNm As String = PI_OutList(j).JpnColNm

                    If PI_OutList(j).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral And PI_OutList(j).FormatStr <> "" Then
                        '数値の場合
                        If Not drData.IsNull(strSqlNm) Then
                            WS.Cells(ROW, j + 1).Value = CDec(drData(strSqlNm))
                        Else
                            WS.Cells(ROW, j + 1).Value = 0
                        End If
                    Else
                        If Not drData.IsNull(strSqlNm) Then
                            WS.Cells(ROW, j + 1).Value = Replace(CStr(drData(strSqlNm)).Trim, vbCrLf, " ")
                        Else
                            WS.Cells(ROW, j + 1).Value = ""
                        End If
                    End If
                Next j

                ' The parent row is written first, so its children appear directly beneath it.
                ROW += 1

                ' Level-2 children are the rows whose HIN_BNR_CD1 equals the parent's HIN_BNR_CD.
                ' Single quotes are doubled for the filter expression, so a code A'1 becomes
                ' 'A''1' instead of ending the string literal early.
                Dim drwBnr2 As DataRow() = dsList.Tables("Bnr2").Select("HIN_BNR_CD1 = '" & CStr(drData("HIN_BNR_CD")).Replace("'", "''") & "'")
                For drw2 As Integer = 0 To drwBnr2.Length - 1
                    For j As Integer = 0 To PI_OutList.Count - 1
                        Dim strSqlNm As String = PI_OutList(j).SqlColNm
                        Dim strJpnNm As String = PI_OutList(j).JpnColNm

                        ' Code columns are recognised by header text built from the FK01 category
                        ' names. In a level-2 row, the level-1 code column gets the parent code
                        ' from HIN_BNR_CD1 and the level-2 column gets the row's own HIN_BNR_CD.
                        ' Every other column follows the numeric/text rules, using this row's
                        ' values.
                        If strJpnNm = "商品分類１(" & FK01.gstrHIN_BNR1 & ")コード" Then
                            WS.Cells(ROW, j + 1).Value = CStr(drwBnr2(drw2)("HIN_BNR_CD1"))
                        ElseIf strJpnNm = "商品分類２(" & FK01.gstrHIN_BNR2 & ")コード" Then
                            WS.Cells(ROW, j + 1).Value = CStr(drwBnr2(drw2)("HIN_BNR_CD"))
                        ElseIf PI_OutList(j).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral And PI_OutList(j).FormatStr <> "" Then
                            '数値の場合
                            If Not drwBnr2(drw2).IsNull(strSqlNm) Then
                                WS.Cells(ROW, j + 1).Value = CDec(drwBnr2(drw2)(strSqlNm))
                            Else
                                WS.Cells(ROW, j + 1).Value = 0
                            End If
                        Else
                            If Not drwBnr2(drw2).IsNull(strSqlNm) Then
                                WS.Cells(ROW, j + 1).Value = Replace(CStr(drwBnr2(drw2)(strSqlNm)).Trim, vbCrLf, " ")
                            Else
                                WS.Cells(ROW, j + 1).Value = ""
                            End If
                        End If
                    Next j

                    ' ROW advances after each level-2 row, so its level-3 rows follow directly
                    ' before the next sibling.
                    ROW += 1

                    ' Level-3 rows must match both ancestor codes. Only children of this exact
                    ' level-1/level-2 pair are written, even if the same level-2 code also appears
                    ' under another level-1 code.
                    Dim drwBnr3 As DataRow() = dsList.Tables("Bnr3").Select("HIN_BNR_CD1 = '" & CStr(drData("HIN_BNR_CD")).Replace("'", "''") & "' AND HIN_BNR_CD2 = '" & CStr(drwBnr2(drw2)("HIN_BNR_CD")).Replace("'", "''") & "'")
                    For drw3 As Integer = 0 To drwBnr3.Length - 1
                        For j As Integer = 0 To PI_OutList.Count - 1
                            Dim strSqlNm As String = PI_OutList(j).SqlColNm
                            Dim strJpnNm As String = PI_OutList(j).JpnColNm

                            ' All three code columns are filled from HIN_BNR_CD1, HIN_BNR_CD2 and
                            ' the row's own HIN_BNR_CD. For example, the sheet order is A, A/01,
                            ' A/01/x, A/01/y, A/02, then B.
                            If strJpnNm = "商品分類１(" & FK01.gstrHIN_BNR1 & ")コード" Then
                                WS.Cells(ROW, j + 1).Value = CStr(drwBnr3(drw3)("HIN_BNR_CD1"))
                            ElseIf strJpnNm = "商品分類２(" & FK01.gstrHIN_BNR2 & ")コード" Then
                                WS.Cells(ROW, j + 1).Value = CStr(drwBnr3(drw3)("HIN_BNR_CD2"))
                            ElseIf strJpnNm = "商品分類３(" & FK01.gstrHIN_BNR3 & ")コード" Then
                                WS.Cells(ROW, j + 1).Value = CStr(drwBnr3(drw3)("HIN_BNR_CD"))
                            ElseIf PI_OutList(j).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral And PI_OutList(j).FormatStr <> "" Then
                                '数値の場合
                                If Not drwBnr3(drw3).IsNull(strSqlNm) Then
                                    WS.Cells(ROW, j + 1).Value = CDec(drwBnr3(drw3)(strSqlNm))
                                Else
                                    WS.Cells(ROW, j + 1).Value = 0
                                End If
                            Else
                                If Not drwBnr3(drw3).IsNull(strSqlNm) Then
                                    WS.Cells(ROW, j + 1).Value = Replace(CStr(drwBnr3(drw3)(strSqlNm)).Trim, vbCrLf, " ")
                                Else
                                    WS.Cells(ROW, j + 1).Value = ""
                                End If
                            End If
                        Next j

                        ROW += 1

                    Next drw3

                Next drw2
            Next i

            ' Finalization matches MakeExcel_Direct: autofit, save, open, then set the success
            ' code.
            WS.Cells.AutoFitColumns()

            pck.Save()
            Process.Start(PI_FileNm)

            dsList.Dispose()
            dsList = Nothing

            MakeExcel_Direct_HinBnr = 0


        Catch ex As Exception
            ' The error text is built in the same format as in MakeExcel_Direct.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString() + _
                        vbNewLine + st.GetMethod().Name

        Finally
            ' Cleanup runs on every exit path, just as in MakeExcel_Direct.
            If dsList IsNot Nothing Then
                dsList.Dispose()
                dsList = Nothing
            End If
            If pck IsNot Nothing Then
                pck.Dispose()
                pck = Nothing
            End If
        End Try

    End Function

    ''' <summary>
    ''' 現在対象としているマスタの名称を返す
    ''' </summary>
    Private Function ReturnTaisyoName() As String
        ' Any target without a case below, for example SeibiBnr, returns the empty string.
        ReturnTaisyoName = ""
        Select Case m_curTaisyo
            Case enmTaisyo.CustomerCategory
                ReturnTaisyoName = "得意先分類"
            Case enmTaisyo.ShiiresakiCategory
                ReturnTaisyoName = "仕入先分類"
            Case enmTaisyo.ItemCategory1
                ReturnTaisyoName = "商品分類1"
            Case enmTaisyo.ItemCategory2
                ReturnTaisyoName = "商品分類2"
            Case enmTaisyo.ItemCategory3
                ReturnTaisyoName = "商品分類3"
            Case enmTaisyo.Haitatu
                ReturnTaisyoName = "配達区分"
            Case enmTaisyo.ReturnType
                ReturnTaisyoName = "返却区分"
            Case enmTaisyo.EstimateRemark
                ReturnTaisyoName = "見積摘要"
            Case enmTaisyo.BillingDetailCategory
                ReturnTaisyoName = "請求明細分類"
            Case enmTaisyo.Gotantou
                ReturnTaisyoName = "先方担当者"
            Case enmTaisyo.Remark
                ReturnTaisyoName = "摘要"
            Case enmTaisyo.Tani
                ReturnTaisyoName = "単位"
            Case enmTaisyo.Keisyo
                ReturnTaisyoName = "敬称"
        End Select
    End Function

    ''' <summary>
    ''' The designer components are disposed only on an explicit Dispose call (disposing is True),
    ''' never from a finalizer. The base form is then always disposed.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
