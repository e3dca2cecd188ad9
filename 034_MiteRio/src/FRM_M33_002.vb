' Exports site (現場) master records, filtered by the customer code typed on this form and
' optionally by the usage flag, as a new .xlsx workbook built with the OfficeOpenXml package or as
' a Shift-JIS delimited text file. On load, the form hides the second tab and disables btnExcel
' when no Excel.Application ProgID is registered. The export button handler fills and shows the
' output option dialog, deletes any existing target file, then calls MakeExcel_Direct or MakeTxt.
' Both exporters run SetJoken before GetGenba on the shared MDL_M33_Main.m_clsGenba and report row
' progress through the form held in m_frmSyori. They return 0 on success, or -255 with the reason
' left in the ByRef error string.
Option Explicit On
Option Strict On
Option Infer Off
Public Class FRM_M33_002

    ''' <summary>
    ''' Appended to FK01.gstrXlsDirNm; btnExcel_Click refuses to start either export when this
    ''' workbook is missing from that folder.
    ''' </summary>
    Private Const C_LST_FMT_FILENM As String = "\FkHb_ListFmtMst.xlsm"

    ''' <summary>
    ''' テキスト出力の作成ファイル名
    ''' </summary>
    ''' <remarks></remarks>
    Private Const C_WK_TXTFILE_NM As String = "\wk_現場.txt"


    Private Const C_WK_EXP_TXTFILE_NM As String = "\wk_現場Exp.txt"
    Private Const C_LST_EXP_MACRO_NM As String = "gSubMst_MakeExoprt"

    ''' <summary>
    ''' エクセルのテンプレートファイル名
    ''' </summary>
    ''' <remarks></remarks>
    Public m_ExcelTemplateNm As String


    ''' <summary>
    ''' Set on load from GetTypeFromProgID; it is Nothing when Excel is not registered on the
    ''' machine, and that case removes the second tab and disables btnExcel.
    ''' </summary>
    Private m_ExcelType As Type = Nothing
    Private m_DesignSheetNm As String
    Private m_DesignStartRow As Integer
    Private m_DesignItemRow As Integer
    Private m_DesignPageRow As Integer

    ''' <summary>
    ''' Progress and cancel form shared by both exporters; each one creates it at the start and
    ''' closes and clears it in its Finally block, so it exists only while an export is running.
    ''' </summary>
    Private m_frmSyori As FRM_COM09_001 = Nothing

    ''' <summary>
    ''' Every exception is turned into a message box in Finally rather than rethrown, so the form
    ''' still opens even if part of the setup failed.
    ''' </summary>
    Private Sub FRM_M33_002_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strErrMsg As String = ""
        Try
            '   ｼｮｰﾄｶｯﾄの登録
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)
            'エクセルのテンプレートファイル名
            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            ' GetTypeFromProgID returns Nothing instead of throwing when the ProgID is not
            ' registered, which is what the following check relies on.
            m_ExcelType = System.Type.GetTypeFromProgID("Excel.Application")
            If m_ExcelType Is Nothing Then
                ' The count guard keeps RemoveAt(1) from throwing when the form has only a single
                ' tab.
                If TabControl1.TabPages.Count > 1 Then
                    TabControl1.TabPages.RemoveAt(1)
                End If
                btnExcel.Enabled = False
            End If


            ' The criteria start empty, with the usage checkbox ticked, so SetJoken restricts the
            ' first export to SiyoOn rows unless the user clears the box.
            txtTokskCd.Text = ""
            lblTokskRm.Text = ""
            chkSiyoKbn.Checked = True
            '   初期ﾌｫｰｶｽ
            Me.ActiveControl = txtTokskCd

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is the current method, so the message shows the
            ' exception text followed by this class and method name.
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' The message box appears only when an error text was built; a successful load leaves
            ' strErrMsg empty.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "現場登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Enter acts like Tab only on tagged controls, and Escape closes the form.
    ''' </summary>
    Private Sub FRM_M33_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Enter

                ' Focus moves only when the active control's Tag contains "Enter移動する"; for
                ' untagged controls InStr returns 0 and Enter is left to the control itself.
                If InStr(CStr(Me.ActiveControl.Tag), "Enter移動する") = 0 Then
                    Exit Sub
                End If

                ' The key is marked handled so the control does not also process the Enter it was
                ' given.
                e.Handled = True

                ' Forward, tab-stop controls only, nested containers included, and wrapping, so
                ' Enter on the last control jumps back to the first.
                Me.SelectNextControl(Me.ActiveControl, True, True, True, True)

            Case System.Windows.Forms.Keys.Escape
                e.Handled = True
                ' Escape reuses the close button's handler; btnOK_Click never reads its arguments,
                ' so passing Nothing is enough.
                btnOK_Click(Nothing, Nothing)

        End Select
    End Sub


    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' CLS_Genbaに条件値をセット
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetJoken()
        ' Writes the search criteria into the module-wide m_clsGenba; both exporters call this
        ' immediately before GetGenba, so that order must be kept.
        With MDL_M33_Main.m_clsGenba

            ' Criteria are re-initialized on every call, so values from an earlier export cannot
            ' carry over into this one.
            .m_Joken.Initialize()
            '   条件をセット
            .m_Joken.TokskCd = Me.txtTokskCd.Text
            ' SiyoKbn is assigned only when the box is ticked; otherwise it keeps whatever
            ' Initialize left.
            If Me.chkSiyoKbn.Checked Then .m_Joken.SiyoKbn = MstDef.defFindSiyoKbn.SiyoOn


        End With
    End Sub

    ''' <summary>
    ''' Converts the report component's error event into an exception carrying the error number and
    ''' message.
    ''' </summary>
    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        ' The throw happens only for a real error code; an event raised with NoError is ignored.
        If XlsxReport1.ErrorNo <> AdvanceSoftware.VBReport.ErrorNo.NoError Then
            Throw New Exception("ﾚﾎﾟｰﾄ出力ｴﾗｰ(" & XlsxReport1.ErrorNo.ToString & ")" & vbCrLf & XlsxReport1.ErrorMessage)
        End If

    End Sub

    ''' <summary>
    ''' Excelのテンプレートファイルを開く（デバッグ用）
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnDesignXls_Click(sender As Object, e As EventArgs)
        '   テンプレートファイルを更新するときに使用する
        '   ※btnDesignXlsを画面上のボタンにすればよい
        Process.Start(FK01.gstrXlsDirNm & "\" & Me.m_ExcelTemplateNm)

    End Sub


    ''' <summary>
    ''' One handler serves both btnExcel and btnText; the sender's Name chooses between Excel and
    ''' text output.
    ''' </summary>
    Private Sub btnExcel_Click(sender As Object, e As EventArgs) Handles btnExcel.Click, btnText.Click
        Dim strErrMsg As String = ""
        Dim frmMstOutList As FRM_FK09_001 = Nothing
        Dim iRet As Integer

        Try
            ' A nonzero result means the format workbook is missing; Exit Sub still runs Finally,
            ' which shows the message.
            If Com05.Com05_CheckFileExist(CStr(FK01.gstrXlsDirNm & C_LST_FMT_FILENM), False) <> 0 Then
                strErrMsg = "テンプレートファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\FkHb_ListFmtMst.xlsm)"
                Exit Sub
            End If

            '   汎用ﾘｽﾄ出力ｵﾌﾟｼｮﾝをｵｰﾌﾟﾝ
            If CType(sender, Control).Name = "btnExcel" Then
                ' The option dialog is opened in Excel or Text mode, so the selected columns, file
                ' name, title flag, delimiter and enclosing character are read back from it after
                ' it closes.
                frmMstOutList = New FRM_FK09_001(MstDef.defMstOutListType.Excel, "現場")
            Else
                frmMstOutList = New FRM_FK09_001(MstDef.defMstOutListType.Text, "現場")
            End If
            '   汎用ﾘｽﾄ出力項目をセット
            CreateKoumokuList(frmMstOutList.m_List)
            ' When the dialog is cancelled it is disposed here and cleared, so the Finally block
            ' does not dispose it a second time.
            If frmMstOutList.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                frmMstOutList.Dispose()
                frmMstOutList = Nothing
                Exit Sub
            End If

            ' File.Delete does not throw for a file that does not exist, so only real failures
            ' such as a locked file reach the Catch and stop the export.
            Try
                '   処理を行う場合は既存のファイルを削除する("Kyoten_wk.txt"も削除したいがエラーになるかも？)
                System.IO.File.Delete(frmMstOutList.m_FileName)
            Catch ex As Exception
                strErrMsg = "既存ファイルの削除に失敗しました" & vbCrLf & ex.Message
                Exit Sub
            End Try

            ' Each branch writes an operation log entry with the customer code before its export
            ' starts.
            If CType(sender, Control).Name = "btnExcel" Then
                FK01_WriteOpeLog("エクセル", "得意先コード: " & Me.txtTokskCd.Text)
                ' MakeExcel_Direct saves the workbook and then opens it, so no confirmation box is
                ' shown on this branch.
                iRet = MakeExcel_Direct(frmMstOutList.m_SelCol, frmMstOutList.m_FileName, strErrMsg)

                ' On a negative result, strErrMsg has already been filled by the exporter, and
                ' Finally displays it.
                If iRet < 0 Then Exit Sub

            Else    '   テキスト出力
                FK01_WriteOpeLog("テキスト", "得意先コード: " & Me.txtTokskCd.Text)

                ' The text options chosen in the dialog are passed through unchanged: the header
                ' flag, the delimiter (Kugiri) and the enclosing character (Kakomi).
                iRet = MakeTxt(frmMstOutList.m_SelCol, frmMstOutList.m_FileName, frmMstOutList.m_ColTitle, frmMstOutList.m_Kugiri, frmMstOutList.m_Kakomi, strErrMsg)
                ' The "出力しました" confirmation is reached only after MakeTxt returns 0.
                If iRet < 0 Then Exit Sub

                '   テキストメッセージ
                MessageBox.Show("出力しました", "現場登録", MessageBoxButtons.OK)

            End If

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            ' The dialog is disposed on every exit path that did not already dispose it, including
            ' exceptions.
            If frmMstOutList IsNot Nothing Then
                frmMstOutList.Dispose()
                frmMstOutList = Nothing
            End If
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "現場登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try




    End Sub


    ''' <summary>
    ''' 汎用マスタリスト用の項目リストを作成
    ''' </summary>
    ''' <param name="PO_KoumokuList"></param>
    ''' <remarks></remarks>
    Private Sub CreateKoumokuList(ByRef PO_KoumokuList As List(Of MstDef.gtypMstListKoumoku))
        ' A single typKoumoku variable is reset with Initialize before each field and then added,
        ' so each entry starts from the initialized defaults.
        Dim typKoumoku As New MstDef.gtypMstListKoumoku

        ' The list is cleared first so repeated calls do not add duplicates; the order of the Add
        ' calls becomes the column order offered by the option dialog.
        PO_KoumokuList.Clear()
        With PO_KoumokuList
            With typKoumoku
                '   得意先コード
                .Initialize()
                ' JpnColNm serves as both the header text and the key the exporters compare
                ' against, while SqlColNm must match a column name in the DataSet that GetGenba
                ' fills.
                .JpnColNm = "得意先コード"
                .SqlColNm = "TOKSK_CD"
                .XlsDataType = MstDef.defMstListExcelFormat.xlText
                ' Every field starts unchecked; choosing the columns is left to the user in the
                ' option dialog.
                .checked = False
                PO_KoumokuList.Add(typKoumoku)

                '   得意先略名
                .Initialize()
                .JpnColNm = "得意先略名"
                .SqlColNm = "TOKSK_NM1"
                .XlsDataType = MstDef.defMstListExcelFormat.xlText
                .checked = False
                PO_KoumokuList.Add(typKoumoku)


                '   現場コード
                .Initialize()
                .JpnColNm = "現場コード"
                .SqlColNm = "GENBA_CD"
                .XlsDataType = MstDef.defMstListExcelFormat.xlText
                .checked = False
                PO_KoumokuList.Add(typKoumoku)

                '   現場名１
                .Initialize()
                .JpnColNm = "現場名１"
                .SqlColNm = "GENBA_NM1"
                .XlsDataType = MstDef.defMstListExcelFormat.xlText
                .checked = False
                PO_KoumokuList.Add(typKoumoku)

                '   現場名２
                .Initialize()
                .JpnColNm = "現場名２"
                .SqlColNm = "GENBA_NM2"
                .XlsDataType = MstDef.defMstListExcelFormat.xlText
                .checked = False
                PO_KoumokuList.Add(typKoumoku)

                '   現場略名
                .Initialize()
                .JpnColNm = "現場略名"
                .SqlColNm = "GENBA_RM"
                .XlsDataType = MstDef.defMstListExcelFormat.xlText
                .checked = False
                PO_KoumokuList.Add(typKoumoku)

                '   現場ｶﾅ名
                .Initialize()
                .JpnColNm = "現場ｶﾅ名"
                .SqlColNm = "GENBA_KM"
                .XlsDataType = MstDef.defMstListExcelFormat.xlText
                .checked = False
                PO_KoumokuList.Add(typKoumoku)

                '   郵便番号
                .Initialize()
                .JpnColNm = "郵便番号"
                .SqlColNm = "POST_NO"
                .XlsDataType = MstDef.defMstListExcelFormat.xlText
                .checked = False
                PO_KoumokuList.Add(typKoumoku)

                '   住所１
                .Initialize()
                .JpnColNm = "住所１"
                .SqlColNm = "ADR1"
                .XlsDataType = MstDef.defMstListExcelFormat.xlText
                .checked = False
                PO_KoumokuList.Add(typKoumoku)

                '   住所２
                .Initialize()
                .JpnColNm = "住所２"
                .SqlColNm = "ADR2"
                .XlsDataType = MstDef.defMstListExcelFormat.xlText
                .checked = False
                PO_KoumokuList.Add(typKoumoku)

                '   連絡先１
                .Initialize()
                .JpnColNm = "連絡先１"
                .SqlColNm = "TEL1"
                .XlsDataType = MstDef.defMstListExcelFormat.xlText
                .checked = False
                PO_KoumokuList.Add(typKoumoku)

                '   連絡先２
                .Initialize()
                .JpnColNm = "連絡先２"
                .SqlColNm = "TEL2"
                .XlsDataType = MstDef.defMstListExcelFormat.xlText
                .checked = False
                PO_KoumokuList.Add(typKoumoku)


                '   連絡先３
                .Initialize()
                .JpnColNm = "連絡先３"
                .SqlColNm = "TEL3"
                .XlsDataType = MstDef.defMstListExcelFormat.xlText
                .checked = False
                PO_KoumokuList.Add(typKoumoku)

                '   ﾒｰﾙｱﾄﾞﾚｽ１
                .Initialize()
                .JpnColNm = "ﾒｰﾙｱﾄﾞﾚｽ１"
                .SqlColNm = "MAIL1"
                .XlsDataType = MstDef.defMstListExcelFormat.xlText
                .checked = False
                PO_KoumokuList.Add(typKoumoku)

                '   ﾒｰﾙｱﾄﾞﾚｽ２
                .Initialize()
                .JpnColNm = "ﾒｰﾙｱﾄﾞﾚｽ２"
                .SqlColNm = "MAIL2"
                .XlsDataType = MstDef.defMstListExcelFormat.xlText
                .checked = False
                PO_KoumokuList.Add(typKoumoku)

                '   ﾒｰﾙｱﾄﾞﾚｽ３
                .Initialize()
                .JpnColNm = "ﾒｰﾙｱﾄﾞﾚｽ３"
                .SqlColNm = "MAIL3"
                .XlsDataType = MstDef.defMstListExcelFormat.xlText
                .checked = False
                PO_KoumokuList.Add(typKoumoku)

                '   先方担当者
                .Initialize()
                .JpnColNm = "先方担当者"
                .SqlColNm = "GOTANTOU"
                .XlsDataType = MstDef.defMstListExcelFormat.xlText
                .checked = False
                PO_KoumokuList.Add(typKoumoku)

                '   備考
                .Initialize()
                .JpnColNm = "備考"
                .SqlColNm = "BIKOU"
                .XlsDataType = MstDef.defMstListExcelFormat.xlText
                .checked = False
                PO_KoumokuList.Add(typKoumoku)

                '   使用区分
                .Initialize()
                ' This label must stay exactly "使用区分", because both exporters match on it to print
                ' a usage wording instead of the raw value.
                .JpnColNm = "使用区分"
                .SqlColNm = "SIYO_KBN"
                ' The xlGeneral fields are run through Format with FormatStr in text output, and
                ' they get a number format in Excel only when FormatStr is not empty.
                .XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
                .checked = False
                PO_KoumokuList.Add(typKoumoku)


                '   登録日時
                .Initialize()
                ' No FormatStr is set here, so the date columns keep whatever Initialize assigns
                ' to it.
                .JpnColNm = "登録日時"
                .SqlColNm = "TRK_YMD"
                .XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
                .checked = False
                PO_KoumokuList.Add(typKoumoku)

                '   更新日時
                .Initialize()
                .JpnColNm = "更新日時"
                .SqlColNm = "MNT_YMD"
                .XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
                .checked = False
                PO_KoumokuList.Add(typKoumoku)

                '   入力担当者ｺｰﾄﾞ
                .Initialize()
                .JpnColNm = "入力担当者コード"
                .SqlColNm = "INPMAN"
                .XlsDataType = MstDef.defMstListExcelFormat.xlText
                .checked = False
                PO_KoumokuList.Add(typKoumoku)


                '   入力担当者名
                .Initialize()
                .JpnColNm = "入力担当者名"
                .SqlColNm = "INPMAN_NM"
                ' Unlike the input clerk code above it, the clerk name is flagged xlGeneral, so in
                ' text output it is written without the enclosing character.
                .XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
                .checked = False
                PO_KoumokuList.Add(typKoumoku)

            End With
        End With

    End Sub

    ''' <summary>
    ''' 現場ﾃｷｽﾄを作成します
    ''' </summary>
    ''' <param name="PI_OutList"></param>
    ''' <param name="PI_FileNm"></param>
    ''' <param name="PI_ColTitle"></param>
    ''' <param name="PI_Kugiri"></param>
    ''' <param name="PI_Kakomi"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakeTxt(ByRef PI_OutList As List(Of MstDef.gtypMstListKoumoku), _
                             ByRef PI_FileNm As String, _
                             ByRef PI_ColTitle As Boolean, _
                             ByRef PI_Kugiri As String, _
                             ByRef PI_Kakomi As String, _
                             ByRef PO_ErrMsg As String) As Integer

        Dim strOutput As String = ""
        Dim iRet As Integer
        Dim ds As DataSet = Nothing
        Dim iRow As Integer
        Dim iCol As Integer
        Dim wkColNm As String
        Dim wkJpnColNm As String

        ' Return codes shared with btnExcel_Click, which treats any negative value as failure.
        Const cNomalEnd As Integer = 0
        Const cErrorEnd As Integer = -255


        ' Starts as an error so that every early Exit Try, including no data and cancel, returns
        ' -255.
        Dim iRtn As Integer = cErrorEnd

        Try
            PO_ErrMsg = ""

            ' The progress form is created with two phase captions, and SetBarValue(1, 0, 0) gives
            ' it an initial range before the row count is known.
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            SetJoken()
            ds = New DataSet

            '   現場ﾃﾞｰﾀ取得
            iRet = MDL_M33_Main.m_clsGenba.GetGenba(ds, "", PO_ErrMsg)

            ' A negative result leaves GetGenba's own message in PO_ErrMsg; a result of 15 is
            ' reported as having no data to output.
            If iRet < 0 Then
                Exit Try
            ElseIf iRet = 15 Then
                PO_ErrMsg = "出力するデータがありません"
                Exit Try
            End If


            '   初期進捗
            m_frmSyori.CountUp(0)
            ' DoEvents lets the progress form process a click on its cancel button before
            ' CancelClicked is read.
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            'ファイル出力
            Using sw As New System.IO.StreamWriter(PI_FileNm, False, System.Text.Encoding.GetEncoding("shift_jis"))

                '   項目名設定
                If PI_ColTitle Then
                    ' Header names are joined with PI_Kugiri and are never wrapped in PI_Kakomi;
                    ' for example, a comma delimiter with the first two fields gives 得意先コード,得意先略名.
                    strOutput = ""
                    For iCol = 0 To PI_OutList.Count - 1
                        If iCol <> 0 Then
                            strOutput = strOutput & PI_Kugiri
                        End If
                        strOutput = strOutput & PI_OutList.Item(iCol).JpnColNm
                    Next
                    sw.WriteLine(strOutput)
                End If

                '   現場ﾃﾞｰﾀ設定
                With ds.Tables(0)
                    ' The bar range is reset to the row count, so each CountUp(1) below advances
                    ' one data row.
                    m_frmSyori.SetBarValue(.Rows.Count, 0, 0)

                    For iRow = 0 To .Rows.Count - 1
                        strOutput = ""
                        For iCol = 0 To PI_OutList.Count - 1
                            If iCol <> 0 Then
                                strOutput = strOutput & PI_Kugiri
                            End If
                            wkColNm = PI_OutList.Item(iCol).SqlColNm
                            wkJpnColNm = PI_OutList.Item(iCol).JpnColNm

                            ' A value of 1 prints "使用する" and any other value "使用しない"; a null here
                            ' makes CInt throw, which ends in the Catch with -255.
                            If wkJpnColNm = "使用区分" Then
                                If CInt(.Rows(iRow).Item(wkColNm)) = 1 Then
                                    strOutput = strOutput & "使用する"
                                Else
                                    strOutput = strOutput & "使用しない"
                                End If
                            ElseIf PI_OutList.Item(iCol).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral Then
                                If Not .Rows(iRow).IsNull(wkColNm) Then
                                    strOutput = strOutput & Format(.Rows(iRow).Item(wkColNm), PI_OutList.Item(iCol).FormatStr)
                                Else
                                    ' A null in an xlGeneral column is written as zero formatted
                                    ' with FormatStr, or left blank when FormatStr is empty.
                                    If PI_OutList.Item(iCol).FormatStr <> "" Then
                                        strOutput = strOutput & Format(0, PI_OutList.Item(iCol).FormatStr)
                                    End If
                                End If
                            Else
                                If Not .Rows(iRow).IsNull(wkColNm) Then
                                    ' Text fields are trimmed, CRLF pairs are replaced by a space
                                    ' and the result is wrapped; with Kakomi as a double quote, "
                                    ' 東京 " is written as "東京" in quotes.
                                    strOutput = strOutput & PI_Kakomi & Replace(Trim(CStr(.Rows(iRow).Item(wkColNm))), vbCrLf, " ") & PI_Kakomi
                                Else
                                    ' A null text field is written as the enclosing character
                                    ' twice, for example two double quotes, so the column count
                                    ' stays the same.
                                    strOutput = strOutput & PI_Kakomi & PI_Kakomi
                                End If
                            End If
                        Next

                        ' Each DataRow becomes exactly one line, with no delimiter after the last
                        ' field.
                        sw.WriteLine(strOutput)

                        '   処理中進捗
                        m_frmSyori.CountUp(1)
                        Application.DoEvents()
                        ' Cancelling exits through End Using, which closes the writer, so the rows
                        ' written so far stay in the file while the method returns -255.
                        If m_frmSyori.CancelClicked Then
                            PO_ErrMsg = "処理を中止しました。"
                            Exit Try
                        End If
                    Next
                End With
            End Using

            ' The DataSet is cleared here so the Finally block's null check does not dispose it
            ' again.
            ds.Dispose()
            ds = Nothing

            '   正常終了
            iRtn = cNomalEnd

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ' The message is built the same way as in the form's handlers, naming MakeTxt as the
            ' failing method.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            Exit Try

        Finally
            '   処理終了

            If ds IsNot Nothing Then
                ds.Dispose()
                ds = Nothing
            End If

            ' Closing the progress form is wrapped separately so a failure there cannot overwrite
            ' the return code or PO_ErrMsg.
            Try
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
                '   頭にくるエラーだけどワザと無視する
            End Try
        End Try


        '   戻り値を返して終了
        Return iRtn

    End Function

    ''' <summary>
    ''' Builds a new workbook with one sheet: headers in row 1 and one DataSet row per sheet row
    ''' from row 2, saves it to PI_FileNm and opens it.
    ''' </summary>
    Private Function MakeExcel_Direct(ByRef PI_OutList As List(Of MstDef.gtypMstListKoumoku), _
                                      ByRef PI_FileNm As String, _
                                      ByRef PO_ErrMsg As String) As Integer

        Dim ds As DataSet = Nothing
        Dim iRet As Integer
        Dim xlBook As OfficeOpenXml.ExcelPackage = Nothing
        Dim wkWorkSheet As OfficeOpenXml.ExcelWorksheet
        Dim iRow As Integer
        Dim iCol As Integer
        Dim wkColNm As String
        Dim wkJpnColNm As String
        Const cNomalEnd As Integer = 0
        Const cErrorEnd As Integer = -255

        Dim iRtn As Integer = cErrorEnd

        Try
            PO_ErrMsg = ""

            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            SetJoken()

            ds = New DataSet

            '   現場ﾃﾞｰﾀ取得
            iRet = MDL_M33_Main.m_clsGenba.GetGenba(ds, "", PO_ErrMsg)

            ' The same early exits as MakeTxt apply: a negative GetGenba result keeps its message,
            ' and 15 means no data.
            If iRet < 0 Then
                Exit Try
            ElseIf iRet = 15 Then
                PO_ErrMsg = "出力するデータがありません"
                Exit Try
            End If

            '   初期進捗
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            ' After the delete, a new FileInfo is created because the old object keeps its cached
            ' Exists state, so the package is given a file that it sees as absent.
            Dim inpFile As New System.IO.FileInfo(PI_FileNm)
            If inpFile.Exists Then
                inpFile.Delete()
                inpFile = New System.IO.FileInfo(PI_FileNm)
            End If

            ' The package is bound to the target path, and nothing is written to that path until
            ' Save is called.
            xlBook = New OfficeOpenXml.ExcelPackage(inpFile)

            '   エクセル初期設定
            wkWorkSheet = xlBook.Workbook.Worksheets.Add("Sheet1")

            '   項目名設定
            iRow = 1
            ' Sheet cells and columns are 1-based, hence iCol + 1; each column gets its header,
            ' the Meiryo UI font, and a number format.
            For iCol = 0 To PI_OutList.Count - 1

                '列タイトルをセット
                wkWorkSheet.Cells(iRow, iCol + 1).Value = PI_OutList.Item(iCol).JpnColNm
                '   文字ｻｲｽﾞ設定
                wkWorkSheet.Column(iCol + 1).Style.Font.Name = "Meiryo UI"

                '  型を設定
                If PI_OutList.Item(iCol).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral AndAlso
                    PI_OutList.Item(iCol).FormatStr <> "" Then
                    ' Only xlGeneral fields with a non-empty FormatStr get that format; every
                    ' other column is set to "@" (text) so that codes such as postal numbers keep
                    ' their leading zeros.
                    wkWorkSheet.Column(iCol + 1).Style.Numberformat.Format = PI_OutList.Item(iCol).FormatStr
                Else
                    wkWorkSheet.Column(iCol + 1).Style.Numberformat.Format = "@"
                End If
            Next

            '   現場ﾃﾞｰﾀ設定
            iRow = iRow + 1
            ' Data starts at row 2, just below the headers, and iRow advances once per DataRow.
            For intRow As Integer = 0 To ds.Tables(0).Rows.Count - 1
                With ds.Tables(0).Rows(intRow)
                    For iCol = 0 To PI_OutList.Count - 1
                        wkColNm = PI_OutList.Item(iCol).SqlColNm
                        wkJpnColNm = PI_OutList.Item(iCol).JpnColNm

                        If wkJpnColNm = "使用区分" Then
                            ' The usage value is looked up by its string form in m_listSiyoKbn;
                            ' CStr on a null value throws, and the Catch then returns -255.
                            wkWorkSheet.Cells(iRow, iCol + 1).Value = MstDef.GetValListNm(MDL_M33_Main.m_listSiyoKbn, CStr(.Item(wkColNm)))
                        ElseIf PI_OutList.Item(iCol).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral And
                            PI_OutList.Item(iCol).FormatStr <> "" Then
                            If Not .IsNull(wkColNm) Then
                                ' Format returns a string, so the cell holds the formatted text
                                ' rather than a number; a null is written as Format(0, FormatStr).
                                wkWorkSheet.Cells(iRow, iCol + 1).Value = Format(.Item(wkColNm), PI_OutList.Item(iCol).FormatStr)
                            Else
                                wkWorkSheet.Cells(iRow, iCol + 1).Value = Format(0, PI_OutList.Item(iCol).FormatStr)
                            End If
                        Else
                            If Not .IsNull(wkColNm) Then
                                ' Text values are trimmed with CRLF replaced by a space, and a
                                ' null becomes an empty string.
                                wkWorkSheet.Cells(iRow, iCol + 1).Value = Replace(CStr(.Item(wkColNm)).Trim, vbCrLf, " ")
                            Else
                                wkWorkSheet.Cells(iRow, iCol + 1).Value = ""
                            End If
                        End If
                    Next
                End With

                iRow = iRow + 1

                '   処理中進捗
                m_frmSyori.CountUp(1)
                Application.DoEvents()
                ' Cancelling exits before Save, so the workbook is not written; Finally then
                ' disposes the package.
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next

            ' Column widths are fitted after all rows are filled, so they match the longest
            ' values.
            wkWorkSheet.Cells.AutoFitColumns()
            xlBook.Save()

            ' The saved file is opened with its associated program; if that fails, the Catch
            ' reports -255 even though the file has already been saved.
            Process.Start(PI_FileNm)

            ds.Dispose()
            ds = Nothing

            '   正常終了
            iRtn = cNomalEnd

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            Exit Try

        Finally
            '   処理終了

            If ds IsNot Nothing Then
                ds.Dispose()
                ds = Nothing
            End If

            ' The package is disposed on every path, including cancel and error exits.
            If xlBook IsNot Nothing Then
                xlBook.Dispose()
                xlBook = Nothing
            End If

            Try
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
                '   頭にくるエラーだけどワザと無視する
            End Try
        End Try


        '   戻り値を返して終了
        Return iRtn

    End Function

End Class
