' Exports the records that GetTanpin returns for the code in txtCd1, either as an .xlsx workbook
' built with EPPlus or as a Shift_JIS delimited text file. Both export buttons share one click
' handler. It checks for the template file, fills a column list and lets FRM_FK09_001 pick the
' columns, file name and text options. It then deletes any old file and hands off to
' MakeExcel_Direct or MakeTxt. Both writers return -255 on failure and 0 on success, and report
' problems through a ByRef message that the click handler shows in its Finally block. While a
' writer runs, m_frmSyori holds the FRM_COM09_001 instance that writer created, and the writer
' closes and clears it before returning.
Option Explicit On

Imports System.IO
Imports FarPoint.Win
Imports GrapeCity.Win.Editors


Public Class FRM_M57_002

    Private Const C_LST_FMT_FILENM As String = "\FkHb_ListFmtMst.xlsm"
    Private Const C_WK_TXTFILE_NM As String = "\wk_単品登録.txt"
    Private Const C_WK_EXP_TXTFILE_NM As String = "\wk_単品登録Exp.txt"
    Private Const C_LST_EXP_MACRO_NM As String = "gSubMst_MakeExoprt"

    ''' <summary>
    ''' Set on load from the Excel.Application ProgID; when no type is registered it stays Nothing
    ''' and the Excel button is disabled.
    ''' </summary>
    Private m_ExcelType As System.Type = Nothing
    ''' <summary>
    ''' Created at the start of each writer and closed and reset to Nothing in that writer's Finally
    ''' block; the writers poll its CancelClicked after the fetch and after each row.
    ''' </summary>
    Private m_frmSyori As FRM_COM09_001 = Nothing

    ''' <summary>
    ''' Hides preview and print, disables the Excel button when the Excel ProgID can't be resolved,
    ''' runs CdCheck on an empty code and puts focus on txtCd1. Any exception becomes a message that
    ''' Finally shows only when one was built.
    ''' </summary>
    Private Sub FRM_M57_002_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim strErrMsg As String = ""

        Try

            Call CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            Me.btnPreview.Visible = False
            Me.btnPrint.Visible = False

            ' Excel の存在を確認
            m_ExcelType = System.Type.GetTypeFromProgID("Excel.Application")
            If m_ExcelType Is Nothing Then
                Me.btnExcel.Enabled = False
            End If

            Me.txtCd1.Text = ""
            Call Me.txtCd1.CdCheck()

            Me.ActiveControl = Me.txtCd1

        Catch ex As Exception

            ' Frame 0 of a new StackTrace is this handler itself, so the message ends with the
            ' form's type name and the handler name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "単品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    'フォームキイダウン
    Private Sub FRM_M57_002_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        ' Escape closes the form through the same path as the OK button, and e.Handled stops the
        ' key from being processed further; btnOK_Click ignores its arguments, so passing Nothing
        ' is fine.
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                Call btnOK_Click(Nothing, Nothing)
        End Select

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Call Me.Close()
    End Sub

    ''' <summary>
    ''' Handles both btnExcel and btnText; the sender's Name picks the output type, so a renamed
    ''' Excel button would fall into the text branch. Every Exit Sub inside the Try still runs
    ''' Finally, which disposes the dialog and shows strErrMsg, so setting strErrMsg before leaving
    ''' is how errors reach the user.
    ''' </summary>
    Private Sub btnExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExcel.Click, btnText.Click

        Dim strErrMsg As String = ""
        Dim frmOutput As FRM_FK09_001 = Nothing

        Try

            ' Any nonzero result from the check is treated as a missing template, and the export
            ' stops before the dialog is shown.
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & C_LST_FMT_FILENM, False) <> 0 Then
                strErrMsg = "テンプレートファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\FkHb_ListFmtMst.xlsm)"
                Exit Sub
            End If

            If CType(sender, Control).Name = "btnExcel" Then
                frmOutput = New FRM_FK09_001(MstDef.defMstOutListType.Excel, "単品登録")
            Else
                frmOutput = New FRM_FK09_001(MstDef.defMstOutListType.Text, "単品登録")
            End If

            '項目リストの作成
            Call CreateKoumokuList(frmOutput.m_List)

            ' Cancelling the column dialog leaves quietly: no message is set, and the dialog is
            ' disposed here so Finally finds Nothing.
            If frmOutput.ShowDialog() <> DialogResult.OK Then
                frmOutput.Dispose()
                frmOutput = Nothing
                Exit Sub
            End If

            '既存ファイルが存在する場合はこの時点で削除しておく
            Try
                ' File.Delete does nothing when the file is absent, so it only throws when an
                ' existing file can't be removed, for example because it is open in Excel; the
                ' export then stops before any data is fetched.
                File.Delete(frmOutput.m_FileName)
            Catch ex As Exception
                'Sheet がオープン中などで削除出来ない
                strErrMsg = "既存ファイルの削除に失敗しました" & vbCrLf & ex.Message
                Exit Sub
            End Try

            If CType(sender, Control).Name = "btnExcel" Then
                ' The log entry records the product code before the export runs, so it is written
                ' even if the export later fails or is cancelled.
                Call FK01_WriteOpeLog("エクセル", "商品コード: " & Me.txtCd1.Text)

                ' A negative result means the writer already put its message into strErrMsg, which
                ' Finally shows; on success no message box appears because MakeExcel_Direct opens
                ' the saved workbook itself.
                If MakeExcel_Direct(frmOutput.m_SelCol, frmOutput.m_FileName, strErrMsg) < 0 Then Exit Sub
            Else
                Call FK01_WriteOpeLog("テキスト", "商品コード: " & Me.txtCd1.Text)

                ' The text writer receives the title flag, delimiter and enclosure chosen in the
                ' dialog; only this branch confirms success with a message box.
                If MakeTxt(frmOutput.m_SelCol, frmOutput.m_FileName, frmOutput.m_ColTitle, frmOutput.m_Kugiri, frmOutput.m_Kakomi, strErrMsg) < 0 Then Exit Sub
                Call MessageBox.Show("出力しました", "単品登録", MessageBoxButtons.OK)
            End If


        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            ' Runs on every exit from the Try, including each Exit Sub, so the dialog is always
            ' disposed before any message is shown.
            If frmOutput IsNot Nothing Then
                frmOutput.Dispose()
                frmOutput = Nothing
            End If
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "単品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    '項目リストの作成
    Private Sub CreateKoumokuList(ByRef PO_KoumokuList As List(Of MstDef.gtypMstListKoumoku))


        ' One variable is reused for every column; Initialize is called before each one is filled
        ' and added, and every entry is added with checked set to False.
        Dim typTmpKoumoku As New MstDef.gtypMstListKoumoku

        With PO_KoumokuList
            .Clear()

            typTmpKoumoku.Initialize()
            ' The list order is the column order offered to FRM_FK09_001, and JpnColNm is also the
            ' header text in both writers.
            typTmpKoumoku.JpnColNm = "商品コード"
            typTmpKoumoku.SqlColNm = "HIN_CD"
            typTmpKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typTmpKoumoku.checked = False
            .Add(typTmpKoumoku)

            typTmpKoumoku.Initialize()
            typTmpKoumoku.JpnColNm = "商品名"
            typTmpKoumoku.SqlColNm = "HIN_NM"
            typTmpKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typTmpKoumoku.checked = False
            .Add(typTmpKoumoku)

            typTmpKoumoku.Initialize()
            typTmpKoumoku.JpnColNm = "商品略名"
            typTmpKoumoku.SqlColNm = "HIN_RM"
            typTmpKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typTmpKoumoku.checked = False
            .Add(typTmpKoumoku)

            typTmpKoumoku.Initialize()
            ' This column's caption comes from gstrKIKAKU_TITLE rather than a literal, while its
            ' data comes from KANRI_NO.
            typTmpKoumoku.JpnColNm = gstrKIKAKU_TITLE
            typTmpKoumoku.SqlColNm = "KANRI_NO"
            typTmpKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typTmpKoumoku.checked = False
            .Add(typTmpKoumoku)

            typTmpKoumoku.Initialize()
            typTmpKoumoku.JpnColNm = "在庫登録日"
            typTmpKoumoku.SqlColNm = "ST_KAZN_YMD"
            typTmpKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typTmpKoumoku.checked = False
            .Add(typTmpKoumoku)

            typTmpKoumoku.Initialize()
            typTmpKoumoku.JpnColNm = "初期倉庫コード"
            typTmpKoumoku.SqlColNm = "SOUKO_CD"
            typTmpKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typTmpKoumoku.checked = False
            .Add(typTmpKoumoku)

            typTmpKoumoku.Initialize()
            typTmpKoumoku.JpnColNm = "初期倉庫略名"
            typTmpKoumoku.SqlColNm = "SOUKO_RM"
            typTmpKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typTmpKoumoku.checked = False
            .Add(typTmpKoumoku)

            typTmpKoumoku.Initialize()
            typTmpKoumoku.JpnColNm = "在庫金額"
            typTmpKoumoku.SqlColNm = "ZAIKO_KIN"
            typTmpKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typTmpKoumoku.checked = False
            .Add(typTmpKoumoku)

            typTmpKoumoku.Initialize()
            typTmpKoumoku.JpnColNm = "取得日"
            typTmpKoumoku.SqlColNm = "SYUTOKU_YMD"
            typTmpKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typTmpKoumoku.checked = False
            .Add(typTmpKoumoku)

            typTmpKoumoku.Initialize()
            typTmpKoumoku.JpnColNm = "取得価格"
            typTmpKoumoku.SqlColNm = "SYUTOKU_KIN"
            ' Columns marked xlGeneral with a FormatStr are written as numbers. MakeTxt formats
            ' them with FormatStr, so 1234567 becomes 1,234,567, and MakeExcel_Direct stores a
            ' Decimal and applies the same string as the column number format.
            typTmpKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typTmpKoumoku.SyosuKeta = 0
            typTmpKoumoku.FormatStr = "#,##0"
            typTmpKoumoku.checked = False
            .Add(typTmpKoumoku)

            typTmpKoumoku.Initialize()
            typTmpKoumoku.JpnColNm = "耐用年数"
            typTmpKoumoku.SqlColNm = "TAIYO_NENSU"
            typTmpKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            typTmpKoumoku.SyosuKeta = 0
            typTmpKoumoku.FormatStr = "#,##0"
            typTmpKoumoku.checked = False
            .Add(typTmpKoumoku)

            typTmpKoumoku.Initialize()
            typTmpKoumoku.JpnColNm = "除却日"
            typTmpKoumoku.SqlColNm = "JOKYAKU_YMD"
            typTmpKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typTmpKoumoku.checked = False
            .Add(typTmpKoumoku)

            typTmpKoumoku.Initialize()
            typTmpKoumoku.JpnColNm = "メーカー"
            typTmpKoumoku.SqlColNm = "MAKER_NM"
            typTmpKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typTmpKoumoku.checked = False
            .Add(typTmpKoumoku)

            typTmpKoumoku.Initialize()
            typTmpKoumoku.JpnColNm = "型式"
            typTmpKoumoku.SqlColNm = "MODEL_NM"
            typTmpKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typTmpKoumoku.checked = False
            .Add(typTmpKoumoku)

            typTmpKoumoku.Initialize()
            typTmpKoumoku.JpnColNm = "シリアルNo"
            typTmpKoumoku.SqlColNm = "SERIAL_NO"
            typTmpKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typTmpKoumoku.checked = False
            .Add(typTmpKoumoku)

            typTmpKoumoku.Initialize()
            typTmpKoumoku.JpnColNm = "販売店"
            typTmpKoumoku.SqlColNm = "SHOP_NM"
            typTmpKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typTmpKoumoku.checked = False
            .Add(typTmpKoumoku)

            typTmpKoumoku.Initialize()
            typTmpKoumoku.JpnColNm = "所属事業所コード"
            typTmpKoumoku.SqlColNm = "SYOZOKU_JIGYOU_CD"
            typTmpKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typTmpKoumoku.checked = False
            .Add(typTmpKoumoku)

            typTmpKoumoku.Initialize()
            typTmpKoumoku.JpnColNm = "所属事業所略名"
            typTmpKoumoku.SqlColNm = "SYOZOKU_JIGYOU_RM"
            typTmpKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typTmpKoumoku.checked = False
            .Add(typTmpKoumoku)

            typTmpKoumoku.Initialize()
            ' Both writers find this entry by the caption 車種 and translate the stored flag through
            ' m_listCarSyuFl; changing the caption here would make the flag be written as plain
            ' text.
            typTmpKoumoku.JpnColNm = "車種"
            typTmpKoumoku.SqlColNm = "CAR_SYU_FL"
            typTmpKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typTmpKoumoku.checked = False
            .Add(typTmpKoumoku)

            typTmpKoumoku.Initialize()
            ' Same rule for 軽自動車, which is translated through m_listCarKeiFl.
            typTmpKoumoku.JpnColNm = "軽自動車"
            typTmpKoumoku.SqlColNm = "CAR_KEI_FL"
            typTmpKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typTmpKoumoku.checked = False
            .Add(typTmpKoumoku)

            typTmpKoumoku.Initialize()
            typTmpKoumoku.JpnColNm = "ﾅﾝﾊﾞｰﾌﾟﾚｰﾄ"
            typTmpKoumoku.SqlColNm = "CAR_LISENCE_NO"
            typTmpKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typTmpKoumoku.checked = False
            .Add(typTmpKoumoku)

            typTmpKoumoku.Initialize()
            typTmpKoumoku.JpnColNm = "車名"
            typTmpKoumoku.SqlColNm = "CAR_NAME"
            typTmpKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typTmpKoumoku.checked = False
            .Add(typTmpKoumoku)

            typTmpKoumoku.Initialize()
            typTmpKoumoku.JpnColNm = "車色"
            typTmpKoumoku.SqlColNm = "CAR_COLOR"
            typTmpKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typTmpKoumoku.checked = False
            .Add(typTmpKoumoku)

            typTmpKoumoku.Initialize()
            typTmpKoumoku.JpnColNm = "コメント"
            typTmpKoumoku.SqlColNm = "COMMENT"
            typTmpKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typTmpKoumoku.checked = False
            .Add(typTmpKoumoku)

            typTmpKoumoku.Initialize()
            typTmpKoumoku.JpnColNm = "現在倉庫コード"
            typTmpKoumoku.SqlColNm = "SOUKO_CD_NOW"
            typTmpKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typTmpKoumoku.checked = False
            .Add(typTmpKoumoku)

            typTmpKoumoku.Initialize()
            typTmpKoumoku.JpnColNm = "現在倉庫略名"
            typTmpKoumoku.SqlColNm = "SOUKO_RM_NOW"
            typTmpKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            typTmpKoumoku.checked = False
            .Add(typTmpKoumoku)

        End With

    End Sub


    ''' <summary>
    ''' Writes the fetched rows to PI_FileNm in Shift_JIS, one line per row, with the columns in
    ''' PI_OutList order joined by PI_Kugiri. It returns 0 only after every row is written; a fetch
    ''' error, an empty result or a cancel leaves -255 with the reason in PO_ErrMsg.
    ''' </summary>
    Private Function MakeTxt(ByRef PI_OutList As List(Of MstDef.gtypMstListKoumoku), ByRef PI_FileNm As String, ByRef PI_ColTitle As Boolean, ByRef PI_Kugiri As String, ByRef PI_Kakomi As String, ByRef PO_ErrMsg As String) As Integer

        ' -255 stays the result for every path that leaves through Exit Try or Catch; only the
        ' last statement of the Try sets 0.
        MakeTxt = -255

        Dim strJpnText As String = ""
        Dim ds As DataSet = Nothing
        Dim intRet As Integer
        Dim strSQL As String = ""

        Try

            PO_ErrMsg = ""

            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ出力中"})

            Call m_frmSyori.SetBarValue(1, 0, 0)

            ds = New DataSet

            '出力データ取得
            intRet = MDL_M57_Main.m_clsTanpin.GetTanpin(txtCd1.Text, ds, strSQL, PO_ErrMsg)
            ' A negative return leaves whatever GetTanpin wrote into PO_ErrMsg; a return of 15 is
            ' treated as an empty result and gets its own message.
            If intRet < 0 Then
                '取得時にエラー
                Exit Try
            ElseIf intRet = 15 Then
                PO_ErrMsg = "出力するデータがありません"
                Exit Try
            End If

            m_frmSyori.CountUp(0)

            ' DoEvents lets queued window messages run so that CancelClicked can change before it
            ' is read.
            System.Windows.Forms.Application.DoEvents()


            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            ' The False argument truncates an existing file instead of appending to it. Using
            ' closes the writer on every exit, including Exit Try on cancel, which leaves the rows
            ' written so far.
            Using sw As New System.IO.StreamWriter(PI_FileNm, False, System.Text.Encoding.GetEncoding("shift_jis"))

                Dim intRow As New Integer
                Dim intCol As New Integer
                Dim strBuff As String

                'タイトル行 (オプション)
                If PI_ColTitle Then
                    strJpnText = ""
                    ' Header captions are joined with the delimiter but never enclosed, unlike
                    ' text data fields.
                    For intCol = 0 To PI_OutList.Count - 1
                        If intCol <> 0 Then strJpnText &= PI_Kugiri
                        strJpnText &= PI_OutList.Item(intCol).JpnColNm
                    Next
                    sw.WriteLine(strJpnText)
                End If

                With ds.Tables(0)

                    Call m_frmSyori.SetBarValue(.Rows.Count, 0, 0)

                    Dim strColNm As String

                    For intRow = 0 To .Rows.Count - 1

                        strJpnText = ""
                        For intCol = 0 To PI_OutList.Count - 1

                            If intCol <> 0 Then strJpnText &= PI_Kugiri

                            strColNm = PI_OutList.Item(intCol).SqlColNm
                            strBuff = PI_OutList.Item(intCol).JpnColNm

                            ' The column is chosen by its caption, not its SQL name: the two car
                            ' flag columns are mapped to display names, and all others depend on
                            ' XlsDataType.
                            Select Case strBuff
                                Case "車種"
                                    strJpnText = strJpnText & MstDef.GetValListNm(MDL_M57_Main.m_listCarSyuFl, CStr(.Rows(intRow).Item(strColNm)))
                                Case "軽自動車"
                                    strJpnText = strJpnText & MstDef.GetValListNm(MDL_M57_Main.m_listCarKeiFl, CStr(.Rows(intRow).Item(strColNm)))
                                Case Else
                                    If PI_OutList.Item(intCol).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral Then
                                        If Not .Rows(intRow).IsNull(strColNm) Then
                                            ' Numeric fields are formatted without enclosure, and
                                            ' a null becomes Format(0, FormatStr), so "#,##0"
                                            ' yields "0".
                                            strJpnText = strJpnText & Format(.Rows(intRow).Item(strColNm), PI_OutList.Item(intCol).FormatStr)
                                        Else
                                            strJpnText = strJpnText & Format(0, PI_OutList.Item(intCol).FormatStr)
                                        End If
                                    Else
                                        If Not .Rows(intRow).IsNull(strColNm) Then
                                            ' Text fields are trimmed, CR LF pairs are replaced
                                            ' with a space so a record stays on one line, and the
                                            ' result is wrapped in PI_Kakomi. With a tab
                                            ' delimiter, a double quote as enclosure and only
                                            ' HIN_CD and SYUTOKU_KIN selected, values "A01 " and
                                            ' 1234567 give "A01", a tab, then 1,234,567.
                                            strJpnText = strJpnText & PI_Kakomi & Replace(Trim(CStr(.Rows(intRow).Item(strColNm))), vbCrLf, " ") & PI_Kakomi
                                        Else
                                            ' A null text field still gets the pair of enclosure
                                            ' characters, so every line keeps the same number of
                                            ' fields.
                                            strJpnText = strJpnText & PI_Kakomi & PI_Kakomi
                                        End If
                                    End If
                            End Select
                        Next

                        sw.WriteLine(strJpnText)

                        ' CountUp(1) is called once per written row, after SetBarValue received
                        ' the row count above. Cancel is checked only after a row is written, so a
                        ' cancelled file ends on a complete line.
                        m_frmSyori.CountUp(1)
                        System.Windows.Forms.Application.DoEvents()

                        If m_frmSyori.CancelClicked Then
                            PO_ErrMsg = "処理を中止しました。"
                            Exit Try
                        End If

                    Next

                End With

            End Using

            ' Disposing and clearing ds here lets the Finally block skip it on success.
            ds.Dispose()
            ds = Nothing

            MakeTxt = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally

            If ds IsNot Nothing Then
                ds.Dispose()
                ds = Nothing
            End If

            ' Closing the progress form has its own Try, so an exception there can't overwrite
            ' PO_ErrMsg or the return value.
            Try
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try


        End Try

    End Function

    ''' <summary>
    ''' Builds a new workbook at PI_FileNm with EPPlus, with header captions in row 1, one row per
    ''' fetched record from row 2, and a font and number format per column. After saving, it opens
    ''' the file with the program registered for it. Fetch, empty-result and cancel handling match
    ''' MakeTxt, returning -255 with PO_ErrMsg set.
    ''' </summary>
    Private Function MakeExcel_Direct(ByRef PI_OutList As List(Of MstDef.gtypMstListKoumoku), ByRef PI_FileNm As String, ByRef PO_ErrMsg As String) As Integer

        MakeExcel_Direct = -255

        Dim ds As DataSet = Nothing
        Dim intDataRow As Integer

        Dim intRet As Integer

        Dim strSqlKikaku As String = ""
        Dim oExcel As OfficeOpenXml.ExcelPackage = Nothing

        Try

            '********************************
            'プログレスバーフォームオープン処理
            '********************************
            PO_ErrMsg = ""

            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ出力中"})

            Call m_frmSyori.SetBarValue(1, 0, 0)

            ds = New DataSet

            '出力データ取得
            intRet = MDL_M57_Main.m_clsTanpin.GetTanpin(txtCd1.Text, ds, strSqlKikaku, PO_ErrMsg)
            If intRet < 0 Then
                '取得時にエラー
                Exit Try
            ElseIf intRet = 15 Then
                PO_ErrMsg = "出力するデータがありません"
                Exit Try
            End If

            m_frmSyori.CountUp(0)

            System.Windows.Forms.Application.DoEvents()

            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            ' The file is deleted and a fresh FileInfo made because ExcelPackage loads an existing
            ' file; this way the package starts from an empty workbook.
            Dim file1 As New FileInfo(PI_FileNm)
            If (file1.Exists) Then
                file1.Delete()
                file1 = New FileInfo(PI_FileNm)
            End If

            oExcel = New OfficeOpenXml.ExcelPackage(file1)
            ' All data goes to a single sheet named Sheet1.
            Dim wsTest As OfficeOpenXml.ExcelWorksheet = oExcel.Workbook.Worksheets.Add("Sheet1")

            Dim intRow As Integer = 1

            'タイトル行
            With PI_OutList
                For intCol As Integer = 0 To PI_OutList.Count - 1
                    wsTest.Cells(intRow, intCol + 1).Value = PI_OutList.Item(intCol).JpnColNm
                    wsTest.Column(intCol + 1).Style.Font.Name = "Meiryo UI"
                    ' The number format is set for the whole column: FormatStr for numeric
                    ' columns, otherwise "@" so Excel keeps values such as codes with leading
                    ' zeros as text.
                    If PI_OutList.Item(intCol).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral AndAlso PI_OutList(intCol).FormatStr <> "" Then
                        wsTest.Column(intCol + 1).Style.Numberformat.Format = PI_OutList(intCol).FormatStr
                    Else
                        wsTest.Column(intCol + 1).Style.Numberformat.Format = "@"
                    End If
                Next
            End With

            intRow += 1

            '帳票データ
            For intDataRow = 0 To ds.Tables(0).Rows.Count - 1

                Dim dr As DataRow = ds.Tables(0).Rows(intDataRow)

                '項目行
                Dim strColNm As String
                Dim strJpnColNm As String
                ' The index in PI_OutList plus one gives the worksheet column, so the data lines
                ' up with the header written above.
                For intCol As Integer = 0 To PI_OutList.Count - 1

                    strColNm = PI_OutList.Item(intCol).SqlColNm
                    strJpnColNm = PI_OutList.Item(intCol).JpnColNm

                    Select Case strJpnColNm
                        Case "車種"
                            wsTest.Cells(intRow, intCol + 1).Value = MstDef.GetValListNm(MDL_M57_Main.m_listCarSyuFl, CStr(dr.Item(strColNm)))

                        Case "軽自動車"
                            wsTest.Cells(intRow, intCol + 1).Value = MstDef.GetValListNm(MDL_M57_Main.m_listCarKeiFl, CStr(dr.Item(strColNm)))

                        Case Else

                            ' With FormatStr "#,##0", a value of 1234567 is stored as Decimal
                            ' 1234567 and shown as 1,234,567 through the column format, and a null
                            ' is stored as 0.
                            If PI_OutList.Item(intCol).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral And PI_OutList.Item(intCol).FormatStr <> "" Then
                                If Not dr.IsNull(strColNm) Then
                                    wsTest.Cells(intRow, intCol + 1).Value = CDec(dr.Item(strColNm))
                                Else
                                    wsTest.Cells(intRow, intCol + 1).Value = 0
                                End If
                            Else
                                If Not dr.IsNull(strColNm) Then
                                    ' Text cells get the same trim and CR LF replacement as the
                                    ' text export but no enclosure; a null becomes an empty
                                    ' string.
                                    wsTest.Cells(intRow, intCol + 1).Value = Replace(CStr(dr.Item(strColNm)).Trim, vbCrLf, " ")
                                Else
                                    wsTest.Cells(intRow, intCol + 1).Value = ""
                                End If
                            End If

                    End Select

                Next

                intRow += 1

                m_frmSyori.CountUp(1)

                System.Windows.Forms.Application.DoEvents()

                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    ' Cancelling here skips AutoFitColumns and Save, so no workbook is written to
                    ' PI_FileNm, and any old file was already deleted.
                    Exit Try
                End If

            Next

            ' Widths are fitted only after all rows are in, so they cover the data as well as the
            ' headers.
            wsTest.Cells.AutoFitColumns()

            oExcel.Save()

            ' Process.Start on the file path opens it with the associated application; an
            ' exception here lands in Catch and leaves the result at -255 even though the file was
            ' already saved.
            System.Diagnostics.Process.Start(PI_FileNm)

            ds.Dispose()
            ds = Nothing

            MakeExcel_Direct = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally

            If ds IsNot Nothing Then
                ds.Dispose()
                ds = Nothing
            End If

            Try
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            ' The package is disposed on every path, including cancel and errors, after the
            ' progress form has been closed.
            If oExcel IsNot Nothing Then
                oExcel.Dispose()
                oExcel = Nothing
            End If

        End Try

    End Function

End Class
