' Excel automation and export helpers. COM08_RunMacro and COM08_RunMacro2 drive an installed Excel
' through late-bound COM calls. They build the workbook path, start Excel, open the workbook and
' run a macro named relative to it with any extra string arguments. They then close the workbook,
' quit Excel and release the COM objects, and the Finally block repeats this cleanup for anything
' still held after an error. COM08_RunMacro also opens a result file at the end.
' COM08_ShowOpenFileDialog asks for a save path and deletes any file already there, and
' SetExceDirectOut writes the visible content of a Spread grid to an xlsx file without Excel.
Option Strict Off
Option Explicit On

Public Module Com08

    Private Const C_MODULE_NAME As String = "MDL_COM08" ''ﾓｼﾞｭｰﾙ名

    ''------------------------------------------------------------------------------------------
    ''　機能　:EXCEL起動 関数＆ﾌﾟﾛｼｭｰｼｬ共有
    ''　引数　:I PI_DirNm    実行ｼｪｰﾄまでのﾊﾟｽ
    ''　　　　 I PI_FileNm   実行ｼｪｰﾄ
    ''　　　　 I PI_MacroNm  ﾏｸﾛ名
    ''　　　　 I PI_DestNm   ﾏｸﾛ実行後に開くﾌｧｲﾙ
    ''　　　　 O PO_ErrMsg   ｴﾗｰﾒｯｾｰｼﾞ
    ''　　　　 I PI_Param    ﾏｸﾛへの引数
    ''　返り値: 　0：正常終了
    ''　　　　　　-255：ｴﾗｰ
    ''------------------------------------------------------------------------------------------
    Public Function COM08_RunMacro(ByVal PI_DirNm As String, _
                                   ByVal PI_FileNm As String, _
                                   ByVal PI_MacroNm As String, _
                                   ByVal PI_DestNm As String, _
                                   ByRef PO_ErrMsg As String, _
                                   ParamArray PI_Param() As String) As Integer
        ' Returns 0 only after the macro ran, Excel was shut down and PI_DestNm was handed to the
        ' shell. Any failure leaves -255, with the reason in PO_ErrMsg.
        Dim L_ExcelAPP As Object = Nothing
        Dim L_Books As Object
        Dim L_HNTEX As Object = Nothing
        Dim L_Ans As Integer
        Dim L_MacroAns As Integer
        Dim L_FileNm As String
        Dim DestFileDir As String

        Dim L_Params() As String
        Dim i As Integer

        L_Books = Nothing
        ' -255 stays unless the success line is reached, and R_Exit copies L_Ans into the result
        ' on every path.
        L_Ans = -255
        COM08_RunMacro = L_Ans
        Dim L_EXLType As Type
        Try
            PO_ErrMsg = ""

            ' Looks Excel up by its COM ProgID. Nothing means it is not registered on this
            ' machine, and the GoTo returns -255 with a message.
            L_EXLType = System.Type.GetTypeFromProgID("Excel.Application")

            If L_EXLType Is Nothing Then
                PO_ErrMsg = "エクセルがインストールされていません"
                GoTo R_Exit
            End If

            ''ファイル名*********************************************************
            If Microsoft.VisualBasic.Left$(PI_FileNm, 1) = "\" Then
                ' A leading backslash is dropped so the name can be joined to the directory and
                ' also serve as the workbook part of the macro reference.
                L_FileNm = Mid$(PI_FileNm, 2)
            Else
                L_FileNm = PI_FileNm
            End If

            ''ディレクトリ名******************************************************
            If Microsoft.VisualBasic.Right$(PI_DirNm, 1) = "\" Then
                ' Joins with exactly one backslash whether or not PI_DirNm ends in one: "dir" and
                ' "dir\" with "a.xlsm" both give "dir\a.xlsm".
                DestFileDir = PI_DirNm + L_FileNm
            Else
                DestFileDir = PI_DirNm & "\" & L_FileNm
            End If

            ''EXCELｵﾌﾞｼﾞｪｸ生成****************************************************
            L_ExcelAPP = Activator.CreateInstance(L_EXLType)

            ''ﾌｧｲﾙｵｰﾌﾟﾝ***********************************************************
            ''ブックの取得
            L_Books = L_ExcelAPP.GetType.InvokeMember("Workbooks", _
                                                      Reflection.BindingFlags.GetProperty, _
                                                      Nothing, L_ExcelAPP, Nothing)

            ''帳票ファイルのオープン******************************************
            ''XLSでエラーが発生（メモリー不足かもしれない）
            L_HNTEX = L_Books.GetType.InvokeMember("Open", _
                                                  Reflection.BindingFlags.InvokeMethod, _
                                                  Nothing, L_Books, New String() {DestFileDir})
            ''実行************************************************************
            If PI_Param.Length = 0 Then
                ReDim L_Params(0)
                L_Params(0) = L_FileNm & "!" & PI_MacroNm
                L_MacroAns = L_ExcelAPP.GetType.InvokeMember("Run", _
                                                        Reflection.BindingFlags.InvokeMethod, _
                                                        Nothing, L_ExcelAPP, L_Params)
            Else
                ' ReDim to PI_Param.Length gives Length + 1 slots. Slot 0 takes the reference and
                ' the caller's arguments move up by one, so two arguments give a three-element
                ' array.
                ReDim L_Params(PI_Param.Length)
                L_Params(0) = L_FileNm & "!" & PI_MacroNm

                For i = 0 To PI_Param.Length - 1
                    L_Params(i + 1) = PI_Param(i)
                Next
                L_MacroAns = L_ExcelAPP.GetType.InvokeMember("Run", _
                                                        Reflection.BindingFlags.InvokeMethod, _
                                                        Nothing, L_ExcelAPP, L_Params)
            End If
            '必要がないかもしれませんが[ｸﾛｰｽﾞ][終了]を行っておく
            Try
                ' Each shutdown call has its own empty Catch, so a failed Close still lets Quit
                ' run, and neither failure stops the release and Process.Start below.
                L_HNTEX.GetType.InvokeMember("Close", _
                                             Reflection.BindingFlags.InvokeMethod, _
                                             Nothing, L_HNTEX, Nothing)
            Catch ex As Exception
            End Try

            Try
                L_ExcelAPP.GetType.InvokeMember("Quit", _
                                                Reflection.BindingFlags.InvokeMethod, _
                                                Nothing, L_ExcelAPP, Nothing)
            Catch ex As Exception
            End Try

            ' Releasing here and setting the variables to Nothing lets the Finally block skip
            ' closing and quitting them again. L_Books is left for the Finally block to release.
            System.Runtime.InteropServices.Marshal.ReleaseComObject(L_HNTEX)
            L_HNTEX = Nothing
            System.Runtime.InteropServices.Marshal.ReleaseComObject(L_ExcelAPP)
            L_ExcelAPP = Nothing
            ' Hands PI_DestNm to the shell, which opens it with its associated program. If this
            ' throws, the macro has already run, but the function still returns -255 with the
            ' error text.
            Process.Start(PI_DestNm)
            L_Ans = 0

        Catch ex As Exception
            ' The error text is the exception message followed by this function's own signature,
            ' taken from the current stack frame.
            Dim st As New StackTrace() ''呼び出し元情報
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ToString
        Finally
            ' hntex解放
            If L_HNTEX IsNot Nothing Then
                Try
                    L_HNTEX.GetType.InvokeMember("Close", _
                                                  Reflection.BindingFlags.InvokeMethod, _
                                                  Nothing, L_HNTEX, Nothing)
                Catch ex As Exception
                End Try
                System.Runtime.InteropServices.Marshal.ReleaseComObject(L_HNTEX)
                L_HNTEX = Nothing
            End If

            ' エクセルアプリケーション解放
            If L_ExcelAPP IsNot Nothing Then
                Try
                    L_ExcelAPP.GetType.InvokeMember("Quit", _
                                                    Reflection.BindingFlags.InvokeMethod, _
                                                    Nothing, L_ExcelAPP, Nothing)
                Catch ex As Exception
                End Try
                System.Runtime.InteropServices.Marshal.ReleaseComObject(L_ExcelAPP)
                L_ExcelAPP = Nothing
            End If
            ' The Workbooks collection is released only here, on both the success path and the
            ' error path.
            If L_Books IsNot Nothing Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(L_Books)
                L_Books = Nothing
            End If
        End Try

R_Exit:

        ' Also reached by the GoTo when Excel is not registered, with L_Ans still -255.
        COM08_RunMacro = L_Ans

    End Function

    ''------------------------------------------------------------------------------------------
    ''　機能　:EXCELマクロ実行（実行後にファイルを開かない）
    ''　引数　:I PI_DirNm    実行ｼｪｰﾄまでのﾊﾟｽ
    ''　　　　 I PI_FileNm   実行ｼｪｰﾄ
    ''　　　　 I PI_MacroNm  ﾏｸﾛ名
    ''　　　　 I PI_DestNm   未使用
    ''　　　　 O PO_ErrMsg   ｴﾗｰﾒｯｾｰｼﾞ
    ''　　　　 I PI_Param    ﾏｸﾛへの引数
    ''　返り値: 　0：正常終了
    ''　　　　　　-255：ｴﾗｰ
    ''------------------------------------------------------------------------------------------
    Public Function COM08_RunMacro2(ByVal PI_DirNm As String, _
                                   ByVal PI_FileNm As String, _
                                   ByVal PI_MacroNm As String, _
                                   ByVal PI_DestNm As String, _
                                   ByRef PO_ErrMsg As String, _
                                   ParamArray PI_Param() As String) As Integer
        ' Same steps as COM08_RunMacro except that no file is opened at the end. A result of 0
        ' means the macro ran and Excel was shut down, and PI_DestNm has no effect on the outcome.
        Dim L_ExcelAPP As Object = Nothing
        Dim L_Books As Object
        Dim L_HNTEX As Object = Nothing
        Dim L_Ans As Integer
        Dim L_MacroAns As Integer
        Dim L_FileNm As String
        Dim DestFileDir As String

        Dim L_Params() As String
        Dim i As Integer

        L_Books = Nothing
        L_Ans = -255
        COM08_RunMacro2 = L_Ans
        Dim L_EXLType As Type
        Try
            PO_ErrMsg = ""

            ' Same Excel lookup: an unregistered Excel returns -255 with a message and nothing to
            ' release.
            L_EXLType = System.Type.GetTypeFromProgID("Excel.Application")

            If L_EXLType Is Nothing Then
                PO_ErrMsg = "エクセルがインストールされていません"
                GoTo R_Exit
            End If

            ''ファイル名*********************************************************
            If Microsoft.VisualBasic.Left$(PI_FileNm, 1) = "\" Then
                L_FileNm = Mid$(PI_FileNm, 2)
            Else
                L_FileNm = PI_FileNm
            End If

            ''ディレクトリ名******************************************************
            If Microsoft.VisualBasic.Right$(PI_DirNm, 1) = "\" Then
                ' Joins directory and file name with a single backslash, as in COM08_RunMacro.
                DestFileDir = PI_DirNm + L_FileNm
            Else
                DestFileDir = PI_DirNm & "\" & L_FileNm
            End If

            ''EXCELｵﾌﾞｼﾞｪｸ生成****************************************************
            L_ExcelAPP = Activator.CreateInstance(L_EXLType)

            ''ﾌｧｲﾙｵｰﾌﾟﾝ***********************************************************
            ''ブックの取得
            L_Books = L_ExcelAPP.GetType.InvokeMember("Workbooks", _
                                                      Reflection.BindingFlags.GetProperty, _
                                                      Nothing, L_ExcelAPP, Nothing)

            ''帳票ファイルのオープン******************************************
            ''XLSでエラーが発生（メモリー不足かもしれない）
            L_HNTEX = L_Books.GetType.InvokeMember("Open", _
                                                  Reflection.BindingFlags.InvokeMethod, _
                                                  Nothing, L_Books, New String() {DestFileDir})
            ''実行************************************************************
            If PI_Param.Length = 0 Then
                ReDim L_Params(0)
                L_Params(0) = L_FileNm & "!" & PI_MacroNm
                L_MacroAns = L_ExcelAPP.GetType.InvokeMember("Run", _
                                                        Reflection.BindingFlags.InvokeMethod, _
                                                        Nothing, L_ExcelAPP, L_Params)
            Else
                ReDim L_Params(PI_Param.Length)
                L_Params(0) = L_FileNm & "!" & PI_MacroNm

                For i = 0 To PI_Param.Length - 1
                    L_Params(i + 1) = PI_Param(i)
                Next
                L_MacroAns = L_ExcelAPP.GetType.InvokeMember("Run", _
                                                        Reflection.BindingFlags.InvokeMethod, _
                                                        Nothing, L_ExcelAPP, L_Params)
            End If
            '必要がないかもしれませんが[ｸﾛｰｽﾞ][終了]を行っておく
            Try
                ' Close and Quit are each guarded separately, so one failing does not skip the
                ' other or the release.
                L_HNTEX.GetType.InvokeMember("Close", _
                                             Reflection.BindingFlags.InvokeMethod, _
                                             Nothing, L_HNTEX, Nothing)
            Catch ex As Exception
            End Try

            Try
                L_ExcelAPP.GetType.InvokeMember("Quit", _
                                                Reflection.BindingFlags.InvokeMethod, _
                                                Nothing, L_ExcelAPP, Nothing)
            Catch ex As Exception
            End Try

            System.Runtime.InteropServices.Marshal.ReleaseComObject(L_HNTEX)
            L_HNTEX = Nothing
            System.Runtime.InteropServices.Marshal.ReleaseComObject(L_ExcelAPP)
            L_ExcelAPP = Nothing
            ' With no shell call after the release, success is set as soon as both COM objects are
            ' let go.
            L_Ans = 0

        Catch ex As Exception
            Dim st As New StackTrace() ''呼び出し元情報
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ToString
        Finally
            ' hntex解放
            If L_HNTEX IsNot Nothing Then
                Try
                    L_HNTEX.GetType.InvokeMember("Close", _
                                                  Reflection.BindingFlags.InvokeMethod, _
                                                  Nothing, L_HNTEX, Nothing)
                Catch ex As Exception
                End Try
                System.Runtime.InteropServices.Marshal.ReleaseComObject(L_HNTEX)
                L_HNTEX = Nothing
            End If

            ' エクセルアプリケーション解放
            If L_ExcelAPP IsNot Nothing Then
                Try
                    L_ExcelAPP.GetType.InvokeMember("Quit", _
                                                    Reflection.BindingFlags.InvokeMethod, _
                                                    Nothing, L_ExcelAPP, Nothing)
                Catch ex As Exception
                End Try
                System.Runtime.InteropServices.Marshal.ReleaseComObject(L_ExcelAPP)
                L_ExcelAPP = Nothing
            End If
            If L_Books IsNot Nothing Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(L_Books)
                L_Books = Nothing
            End If
        End Try

R_Exit:

        ' Both the early GoTo and normal completion return through here.
        COM08_RunMacro2 = L_Ans

    End Function
    ''***********************************************************************************
    ''  機能: 保存先ファイルダイアログを開いてユーザに選択させる
    ''  戻値: 0:正常  -255:エラー／キャンセル
    ''***********************************************************************************
    Public Function COM08_ShowOpenFileDialog(ByVal PI_Title As String, _
                                             ByVal PI_InitialFileNm As String, _
                                             ByVal PI_InitialDir As String, _
                                             ByRef PO_FilePath As String, _
                                             ByRef PO_ErrMsg As String) As Integer

        ' Asks for a target path with a save dialog and deletes any file already at that path, so
        ' the caller can write a fresh file there. Returns 0 with PO_FilePath set. A cancel
        ' returns -255 with PO_ErrMsg empty, while a failed delete returns -255 with a message, so
        ' an empty PO_ErrMsg tells a cancel from an error. PO_FilePath is assigned only after OK.
        Dim ReturnVal As Integer

        ReturnVal = -255

        Try
            PO_ErrMsg = ""

            Dim sfd As New SaveFileDialog  'Fileダイアログのクラス

            '選択項目にディレクトリを表示
            sfd.InitialDirectory = PI_InitialDir

            '初期ファイル名を設定
            sfd.FileName = PI_InitialFileNm

            ' Only .xlsx files are offered in the dialog's file-type list.
            sfd.Filter = "エクセルファイル(*.xlsx)|*.xlsx"

            'ダイアログボックスのタイトルを指定する
            sfd.Title = PI_Title

            'ダイアログを表示する
            If (sfd.ShowDialog() = Windows.Forms.DialogResult.OK) Then

                PO_FilePath = sfd.FileName

                ' File.Delete does not throw when the file is missing, so only a real failure,
                ' such as the file being open elsewhere, reaches the Catch. PO_FilePath already
                ' holds the chosen path by then.
                Try
                    '既存のファイルを削除する
                    System.IO.File.Delete(PO_FilePath)

                Catch ex As Exception
                    PO_ErrMsg = "既存ファイルの削除に失敗しました" & vbCrLf & ex.Message
                    GoTo R_Exit
                End Try

            Else
                GoTo R_Exit
            End If

            ' Reached only after OK and a successful delete.
            ReturnVal = 0

        Catch ex As Exception
            Dim st As New StackTrace() ''呼び出し元情報
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ToString

        Finally

        End Try

R_Exit:
        COM08_ShowOpenFileDialog = ReturnVal

    End Function

    ''EXCEL直接出力: 条件と一覧の表示内容をTMPの<PI_SheetNm>.xlsxに書く
    Public Sub SetExceDirectOut(ByVal PI_Form As Form, ByVal PI_SheetNm As String, ByVal PI_Spd As FarPoint.Win.Spread.FpSpread, ByVal PI_Joken As System.Text.StringBuilder, ByRef PO_ErrMsg As String)
        ' Builds the workbook in memory with EPPlus, so Excel itself is not needed. A1 gets the
        ' sheet name, each non-empty line of PI_Joken follows in column A, and then come one
        ' header row and one row per grid row. PO_ErrMsg is set only on failure and left untouched
        ' on success, so the caller has to pass it empty to tell the two apart.
        Try
            Using pkg As New OfficeOpenXml.ExcelPackage
                Dim ws = pkg.Workbook.Worksheets.Add(PI_SheetNm)
                Dim r As Integer = 1, c As Integer = 0
                ws.Cells(r, 1).Value = PI_SheetNm
                ' Splitting on CRLF with RemoveEmptyEntries drops blank lines, so consecutive line
                ' breaks add no empty rows.
                For Each s As String In PI_Joken.ToString.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
                    r += 1 : ws.Cells(r, 1).Value = s
                Next
                With PI_Spd.ActiveSheet
                    ' i = -1 is the header row, read from the last row of the column header; 0 and
                    ' up are data rows. The grid therefore starts one row below the last condition
                    ' line.
                    For i As Integer = -1 To .RowCount - 1
                        r += 1 : c = 0
                        For j As Integer = 0 To .ColumnCount - 1
                            ' Hidden columns are skipped and the visible ones packed to the left.
                            ' c is raised before writing, so with grid column 1 hidden, grid
                            ' columns 0, 2 and 3 land in sheet columns 1, 2 and 3. Cell Text is
                            ' written, so the sheet receives the displayed strings rather than
                            ' numbers.
                            If .Columns(j).Visible Then c += 1 : ws.Cells(r, c).Value = If(i < 0, .ColumnHeader.Cells(.ColumnHeader.RowCount - 1, j).Text, .Cells(i, j).Text)
                        Next
                    Next
                End With
                ' The file name is the sheet name plus .xlsx, placed in the directory held in
                ' FK01.gstrMyTmpDirNm.
                pkg.SaveAs(New IO.FileInfo(IO.Path.Combine(FK01.gstrMyTmpDirNm, PI_SheetNm & ".xlsx")))
            End Using
        Catch ex As Exception
            ' Only the exception text is returned, and the Using block has already disposed the
            ' package by this point.
            PO_ErrMsg = ex.Message
        End Try
    End Sub
End Module
