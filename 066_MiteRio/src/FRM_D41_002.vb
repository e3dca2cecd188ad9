' Imports a tab-separated stocktaking file for one warehouse and registers each row's difference
' between the accumulated stock quantity and the counted quantity as detail lines of 713-coded
' slips. Load restores the file path, header-skip flag and count date from the program's ini file,
' and FormClosing writes them back. The OK button or F5 validates the inputs, writes an operation
' log entry and calls TanaImport. TanaImport reads the file line by line: ErrCheck validates and
' cleans each row, MakeTanaHD builds a slip header, and MakeTanaBD computes each detail line.
' Filled slips are passed to CLS_D41_Nsk.InsertOneDenpyo.
Imports GrapeCity.Win.Editors

Public Class FRM_D41_002
    ''' <summary>
    ''' Column positions in each tab-split row. ErrCheck checks them in this order, and the kikaku
    ''' and tanaSur checks rely on the item record loaded while checking hinCd.
    ''' </summary>
    Private Enum itemIdx As Integer
        hinCd = 0
        kikaku = 1
        tanaSur = 2
    End Enum

    Const C_GAMEN_NAME As String = "棚卸インポート"
    ''' <summary>
    ''' Progress window shown while TanaImport runs. TanaImport creates it and closes it in its
    ''' Finally block, so it only exists during an import.
    ''' </summary>
    Private m_frmSyori As FRM_COM09_001


#Region "フォームイベント処理"
    Private Sub FRM_D41_002_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        Dim strErrMsg As String = ""
        Dim strWk As String = ""

        Try

            Call CtlDef.SetShortcuts(Me, GcShortcut1, New String() {"txtFilePath"}, True)        '--デフォルトのショートカットキー

            ' Com05_IniGet returns 0 when the key was read. An empty stored path falls back to a
            ' blank box, so a failed read and an empty value are treated the same way.
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "FilePath", strWk) = 0 _
                                                                        And strWk <> "" Then
                txtFilePath.Text = strWk

            Else
                txtFilePath.Text = ""

            End If
            ' "1" is the value FormClosing stores when chkFrom2 is checked. When checked,
            ' TanaImport skips the first physical line of the file as a header.
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "From2", strWk) = 0 _
                                                                        And strWk = "1" Then
                chkFrom2.Checked = True
            Else
                chkFrom2.Checked = False
            End If

            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "TanaYmd", strWk) = 0 _
                                                                        And strWk <> "" Then
                txtTanaYmd.Text = strWk

            Else
                ' The default count date is the current year and month, combined with the day
                ' taken from characters 3–4 of gunyKESSAN_MD, limited to the last day of the month.
                Dim dtNow As DateTime = Now
                ' Worked example: if characters 3–4 of gunyKESSAN_MD are "31" and the current
                ' month is a 29-day February, the day becomes 29. A non-numeric value makes CInt
                ' throw, and the Catch block below reports the exception.
                Dim intDay As Integer = Math.Min(CInt(FK01.gunyKESSAN_MD.Substring(2, 2)), DateTime.DaysInMonth(dtNow.Year, dtNow.Month))
                ' InvariantInfo keeps the yyyyMM part in Gregorian digits whatever the user's
                ' culture, so Com06_99toDD receives an eight-digit yyyyMMdd string.
                txtTanaYmd.Text = Com06.Com06_99toDD(dtNow.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & intDay.ToString("00"))

            End If

            txtSyuSoukoCd.Text = ""
            Call txtSyuSoukoCd.CdCheck()
            ' The column list label uses the configurable title gstrKIKAKU_TITLE, the same title
            ' that appears in the import error messages.
            lblKoumokuList.Text = lblKoumokuList.Text.Replace("単品管理番号", FK01.gstrKIKAKU_TITLE)


        Catch ex As Exception
            ' GetFrame(0) is this method's own frame, so the message names this form's type and
            ' method. The message is shown in Finally rather than here.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "入出庫入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Sub

    Private Sub FRM_D41_002_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' These values are read back by the Load handler the next time the form opens. An empty
        ' TanaYmd is saved as empty, so the next Load computes the default date again.
        Call Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "FilePath", txtFilePath.Text)     '入力パス保存

        If chkFrom2.Checked = True Then
            Call Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "From2", "1")
        Else
            Call Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "From2", "0")
        End If
        Call Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "TanaYmd", txtTanaYmd.Text)

    End Sub

    Private Sub FRM_D41_002_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Escape closes the form the same way as Cancel. F5 runs the same validation and import as
        ' the OK button.
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                Call btnCancel_Click(Nothing, Nothing)

            Case Keys.F5
                e.Handled = True
                Call btnOK_Click(Nothing, Nothing)

            ' Enter in an empty path box opens the file dialog. Otherwise focus moves on to the
            ' header checkbox.
            Case Keys.Enter
                Select Case Me.ActiveControl.Name
                    Case "txtFilePath"
                        e.Handled = True
                        If Trim(txtFilePath.Text) = "" Then
                            Call btnSansyo_Click(Nothing, Nothing)
                        Else
                            Me.ActiveControl = chkFrom2
                        End If

                    Case Else

                End Select
        End Select
    End Sub
#End Region

#Region "ボタン処理"

    '=========================================================
    '処理概要：キャンセルボタン押下時処理
    '=========================================================
    Private Sub btnCancel_Click(sender As Object, e As System.EventArgs) Handles btnCancel.Click
        ' Closing raises FormClosing, which saves the current inputs to the ini file.
        Me.Close()
    End Sub

    '=========================================================
    '処理概要：実行ﾎﾞﾀﾝ押下時処理
    '=========================================================
    Private Sub btnOK_Click(sender As Object, e As System.EventArgs) Handles btnOK.Click
        ' Each validation below sets strErrMsg and then exits. Exit Sub inside Try still runs
        ' Finally, and Finally is where the message is displayed.
        Dim strErrMsg As String = ""
        Dim intRtn As Integer

        Try

            ' Runs CdCheck on the warehouse code before its Text is tested further down.
            Call txtSyuSoukoCd.CdCheck()

            ' The trimmed path is written back, so the trimmed form is what gets opened and what
            ' FormClosing saves.
            txtFilePath.Text = Trim(txtFilePath.Text)

            If txtFilePath.Text = "" Then
                strErrMsg = "ファイルを指定してください"
                Me.ActiveControl = txtFilePath
                Exit Sub
            End If

            intRtn = Com05_CheckFileExist(txtFilePath.Text, False)
            If intRtn <> 0 Then
                strErrMsg = "指定されたファイルがありません"
                Me.ActiveControl = txtFilePath
                Exit Sub
            End If

            If txtTanaYmd.Text = "" Then
                strErrMsg = "棚卸日を指定してください"
                Me.ActiveControl = txtTanaYmd
                Exit Sub

            Else
                Dim strDummy As String = ""

                ' This first call only fetches the closing date for the day comparison, so its
                ' return value is ignored. Characters 7–8 of the yyyyMMdd form are the day.
                ' Example: a count date of 20240325 against a closing date of 20240331 compares
                ' "25" with "31" and asks for confirmation, defaulting to No.
                Call FK01_CalcKessanYmd(txtTanaYmd.Text, strDummy)
                If Mid(Com06_DDto99(txtTanaYmd.Text), 7, 2) <> Mid(Com06_DDto99(strDummy), 7, 2) Then
                    If MessageBox.Show("棚卸日が決算日の日と異なりますが、このまま続行しますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) _
                                                                        <> Windows.Forms.DialogResult.Yes Then
                        Me.ActiveControl = txtTanaYmd
                        Exit Sub
                    End If
                End If

                Dim strSimSetlYmd As String = ""

                ' The second call checks the result. -100 means the date is before the oldest
                ' registered fiscal period. Any other nonzero result returns with strErrMsg empty,
                ' so focus moves to the date and no message box is shown.
                intRtn = FK01_CalcKessanYmd(txtTanaYmd.Text, strSimSetlYmd)

                If intRtn <> 0 Then

                    If intRtn = -100 Then
                        strErrMsg = "登録されている販売年度情報の最古の決算期より古い日付を" & vbCrLf & _
                                    "棚卸日に指定できません。"
                    End If

                    Me.ActiveControl = txtTanaYmd
                    Exit Sub
                End If
            End If

            ' The warehouse code is required because MakeTanaHD copies it into every slip header
            ' as SYUSOUKO_CD.
            If txtSyuSoukoCd.Text = "" Then
                strErrMsg = "棚卸倉庫を指定してください"
                Me.ActiveControl = txtSyuSoukoCd
                Exit Sub
            End If

            '操作履歴INSERT
            Call FK01_WriteOpeLog("インポート", C_GAMEN_NAME & _
                                  ", 棚卸日: " & txtTanaYmd.Text.Trim() & _
                                  ", 倉庫コード: " & txtSyuSoukoCd.Text.Trim())

            ' TanaImport fills strErrMsg by reference on failure, and Finally displays it. The
            ' form stays open on failure and closes, saving its settings, only on success.
            intRtn = TanaImport(strErrMsg)
            If intRtn < 0 Then Exit Sub

            Me.Close()

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "入出庫入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 after a complete import and -255 otherwise, with PO_ErrMsg explaining the failure.
    ''' Rows are validated only as they are read, so a bad row stops the loop after any earlier full
    ''' slips have already been passed to InsertOneDenpyo.
    ''' </summary>
    Private Function TanaImport(ByRef PO_ErrMsg As String) As Integer

        TanaImport = -255

        Dim objSr As System.IO.StreamReader = Nothing
        Dim strOneLine As String
        Dim strOneDenpyo() As String

        Dim intRtn As Integer
        Dim intCountDen As Integer = 0
        Dim intCountMei As Integer = 0
        Dim intCountTo As Integer

        Dim intMeiSeq As Integer
        Dim typNsk_HD As CLS_D41_Nsk.gtypNskHd
        Dim strOutDenNo As String = ""

        ' Holds "itemcode**kikaku" keys of rows already read, so the same item, or the same item
        ' and kikaku pair, cannot appear twice in one file.
        Dim lstHinKikakuKey As New List(Of String)

        Try
            PO_ErrMsg = ""

            lstHinKikakuKey.Clear()

            Dim clsNsk As New CLS_D41_Nsk(FK01.gcnnMain)

            Dim strFilePath As String = txtFilePath.Text

            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"ファイル読み込み中", "DB更新中"})
            Call m_frmSyori.SetBarValue(1, 0, 0)

            objSr = New System.IO.StreamReader(txtFilePath.Text, System.Text.Encoding.GetEncoding("Shift_JIS"))

            typNsk_HD = New CLS_D41_Nsk.gtypNskHd
            typNsk_HD.Initialize()
            typNsk_HD.KousinSiji = CLS_D41_Nsk.enmKouSiji.Add

            ' The first header is built before the loop so the first row has a slip to join. Later
            ' headers are built when a slip fills up.
            intRtn = MakeTanaHD(typNsk_HD, PO_ErrMsg)
            If intRtn < 0 Then Exit Function

            intCountTo = 0

            intMeiSeq = 0
            intCountDen = 0
            intCountMei = 0

            Do While objSr.EndOfStream = False
                strOneLine = objSr.ReadLine
                intCountTo = intCountTo + 1

                ' intCountTo still counts the skipped header line, so the row numbers in error
                ' messages match physical file lines.
                If intCountTo = 1 And chkFrom2.Checked = True Then
                    Continue Do
                End If

                ' Columns after the third are ignored. ErrCheck rejects rows with fewer than three
                ' columns.
                strOneDenpyo = Split(strOneLine, vbTab)

                ' ErrCheck edits the array in place: it strips quotes, trims values and removes
                ' commas. The key below and MakeTanaBD therefore see the cleaned values.
                intRtn = ErrCheck(strOneDenpyo, PO_ErrMsg)
                If intRtn < 0 Then
                    PO_ErrMsg = CStr(intCountTo) & "行目 " & PO_ErrMsg
                    Exit Function
                End If

                ' Example: item A001 with no kikaku gives the key "A001**". A second row for A001
                ' is rejected even if its quantity would match stock.
                Dim strHinKikakuKey As String = strOneDenpyo(itemIdx.hinCd) & "**" & strOneDenpyo(itemIdx.kikaku)

                If lstHinKikakuKey.IndexOf(strHinKikakuKey) < 0 Then
                    lstHinKikakuKey.Add(strHinKikakuKey)
                Else
                    PO_ErrMsg = CStr(intCountTo) & "行目 同一ファイル内に「同じ商品コード」または「同じ商品コードと" & FK01.gstrKIKAKU_TITLE & "の組み合わせ」が指定されています"
                    Exit Function
                End If

                ' intMeiSeq is raised only after this test, so a slip is inserted once it already
                ' holds 256 detail lines. The next row then starts a fresh header with numbering
                ' back at 1.
                If 255 < intMeiSeq Then

                    ' The insert receives the server time from the main connection, and
                    ' strOutDenNo is overwritten by each insert.
                    intRtn = clsNsk.InsertOneDenpyo(typNsk_HD, FK01.gcnnMain.GetSvrTime(False), True, PO_ErrMsg, strOutDenNo)
                    If intRtn <> 0 Then Exit Function

                    intCountDen = intCountDen + 1

                    intMeiSeq = 0
                    typNsk_HD = New CLS_D41_Nsk.gtypNskHd
                    typNsk_HD.Initialize()

                    intRtn = MakeTanaHD(typNsk_HD, PO_ErrMsg)
                    If intRtn < 0 Then Exit Function

                End If

                Dim typNsk_BD As New CLS_D41_Nsk.gtypNskBd
                typNsk_BD.Initialize()

                ' MEI_SEQ is incremented before MakeTanaBD, so the first detail of each slip is
                ' numbered 1.
                intMeiSeq = intMeiSeq + 1

                intCountMei = intCountMei + 1

                intRtn = MakeTanaBD(intMeiSeq, strOneDenpyo, typNsk_HD, typNsk_BD, PO_ErrMsg)
                If intRtn < 0 Then Exit Function

                ' Return 15 means the counted quantity equals the stock total. Both counters are
                ' rolled back so detail numbering has no gaps, and the row is read but not
                ' registered.
                If intRtn = 15 Then  '数量ゼロ（在庫と一致している場合）
                    intMeiSeq = intMeiSeq - 1
                    intCountMei = intCountMei - 1

                Else
                    typNsk_HD.Bd.Add(typNsk_BD)

                End If

            Loop

            ' The remaining details are inserted as a final slip. If every row matched stock, no
            ' slip is inserted at all.
            If intMeiSeq <> 0 Then
                intRtn = clsNsk.InsertOneDenpyo(typNsk_HD, FK01.gcnnMain.GetSvrTime(False), True, PO_ErrMsg, strOutDenNo)
                If intRtn <> 0 Then Exit Function

                intCountDen = intCountDen + 1
            End If

            objSr.Close()
            objSr = Nothing

            ' The reported row count excludes the skipped header. Example: an 11-line file with a
            ' header reports 10 rows, even if some of them matched stock and added no detail
            ' lines.
            If chkFrom2.Checked = True Then
                intCountTo = intCountTo - 1
            End If

            MessageBox.Show(CStr(intCountTo) & " 行　インポートしました" & vbCrLf & _
                            "登録伝票枚数 : " & intCountDen & "枚、" & _
                            "登録明細行数 : " & intCountMei & "行", _
                            "入出庫入力", MessageBoxButtons.OK, MessageBoxIcon.Information)

            TanaImport = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            ' Finally closes the reader and the progress window on every exit path. Errors raised
            ' while closing are swallowed so they cannot hide the original result.
            Try
                If objSr IsNot Nothing Then
                    objSr.Close()
                    objSr = Nothing
                End If
            Catch ex As Exception
            End Try

            Try
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try

    End Function

    '=========================================================
    '[機能]  : ファイル１行の内容をチェックする
    '[引数]  :(I)PI_OneLine   -> ファイル１行の分割内容
    '        :(O)PO_ErrMsg    -> エラー時->ｴﾗｰ表示ﾒｯｾｰｼﾞ
    '[戻値]  : -255 -> ｴﾗｰ発生
    '=========================================================
    Private Function ErrCheck(ByRef PI_OneLine() As String,
                         ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 when the row is valid and -255 otherwise. PO_ErrMsg is set for validation
        ' failures, and the caller prefixes it with the row number.
        ErrCheck = -255

        Try
            Dim intRtn As Integer
            Dim strValue As String

            Dim utyp As FK02.gtypHin_Rec = New FK02.gtypHin_Rec

            PO_ErrMsg = ""

            ' UBound below 2 means fewer than three columns, for example a blank line, which
            ' splits to a single empty column.
            If UBound(PI_OneLine) < 2 Then
                PO_ErrMsg = "ファイルの項目数が足りません"
                Exit Function
            End If

            For i As Integer = 0 To 2

                ' At most one leading and one trailing double quote are removed before trimming.
                ' Example: "A001" in quotes becomes A001.
                If PI_OneLine(i).StartsWith(Chr(34)) Then
                    PI_OneLine(i) = PI_OneLine(i).Substring(1, PI_OneLine(i).Length - 1)
                End If

                If PI_OneLine(i).EndsWith(Chr(34)) Then
                    PI_OneLine(i) = PI_OneLine(i).Substring(0, PI_OneLine(i).Length - 1)
                End If

                PI_OneLine(i) = Trim(PI_OneLine(i))
                strValue = PI_OneLine(i)

                Select Case i

                    Case itemIdx.hinCd
                        If strValue = "" Then
                            PO_ErrMsg = "商品コードが指定されていません"
                            Exit Function
                        End If

                        ' Only items flagged as in use (SiyoOn) are accepted. Return 15 means not
                        ' found, and a negative return exits with no message of its own.
                        intRtn = FK02.FK02_Search_Hin(strValue, False, Nothing, FK02.FK02Siyokbn.SiyoOn)
                        If intRtn < 0 Then Exit Function

                        If intRtn = 15 Then
                            PO_ErrMsg = "商品コード[ " & strValue & " ]が未登録、または、登録されている場合は使用「しない」指定になっています"
                            Exit Function
                        End If

                        ' The search leaves its result in FK02.gusrFK02_Hin. Only items whose
                        ' ZAIKO_YOUHI is 1 can be stocktaken.
                        If FK02.gusrFK02_Hin.ZAIKO_YOUHI <> 1 Then
                            PO_ErrMsg = "指定された商品は在庫管理不要です。商品コード[ " & strValue & " ]"
                            Exit Function
                        End If

                        utyp.Initialize()
                        ' A copy of the item record is kept so the kikaku and quantity columns of
                        ' this row are checked against this item's TANPIN_FL.
                        utyp = FK02.gusrFK02_Hin

                    Case itemIdx.kikaku

                        ' Items with TANPIN_FL need a kikaku value, and all other items must leave
                        ' that column empty.
                        If utyp.TANPIN_FL = True Then
                            If strValue = "" Then
                                PO_ErrMsg = "単品管理する商品は単品管理番号を指定してください"
                                Exit Function
                            End If

                        Else
                            If strValue <> "" Then
                                PO_ErrMsg = "単品管理しない商品は単品管理番号を指定できません"
                                Exit Function
                            End If

                        End If


                        If utyp.TANPIN_FL = True Then
                            ' The kikaku value must be registered for this item code.
                            intRtn = FK02.FK02_Search_Tanpin(PI_OneLine(itemIdx.hinCd), strValue, False)
                            If intRtn < 0 Then Exit Function
                            If intRtn = 15 Then
                                PO_ErrMsg = "商品コード[" & PI_OneLine(itemIdx.hinCd) & "]に登録されていない" & FK01.gstrKIKAKU_TITLE & "が指定されています。値[ " & strValue & " ]"
                                Exit Function
                            End If
                        End If

                    Case itemIdx.tanaSur
                        ' Thousands separators are removed and written back. Example: "1,200"
                        ' becomes "1200", which CDec in MakeTanaBD can convert.
                        PI_OneLine(i) = strValue.Replace(",", "")
                        strValue = PI_OneLine(i)

                        If strValue = "" Then
                            PO_ErrMsg = "棚卸数量が指定されていません"
                            Exit Function
                        End If

                        Dim decWk As Decimal = 0
                        If Decimal.TryParse(strValue, decWk) = False Then
                            PO_ErrMsg = "値[ " & strValue & " ]を数値に変換できません"
                            Exit Function
                        End If

                        If utyp.TANPIN_FL = True Then
                            ' Items with TANPIN_FL can only be counted as 0 or 1.
                            If decWk <> 0 And decWk <> 1 Then
                                PO_ErrMsg = "単品管理する商品の棚卸数量は０か１を指定してください。値[ " & strValue & " ]"
                                Exit Function
                            End If
                        End If

                End Select

            Next


            ErrCheck = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

    End Function

    Private Function MakeTanaHD(ByRef PO_nsk As CLS_D41_Nsk.gtypNskHd,
                               ByRef PO_ErrMsg As String) As Integer

        ' Fills a slip header from the form and the login globals. It returns -255 when the
        ' closing date cannot be computed, with PO_ErrMsg left empty.
        MakeTanaHD = -255

        Try
            PO_ErrMsg = ""
            PO_nsk.Initialize()
            PO_nsk.KAISYA_CD = FK01.gstrKaiCd
            PO_nsk.DATA_NO = 0
            PO_nsk.DEN_NO = 0

            ' SETL_YMD is filled through the ByRef argument. The same date was already checked in
            ' btnOK_Click.
            If FK01_CalcKessanYmd(txtTanaYmd.Text, PO_nsk.SETL_YMD) <> 0 Then Exit Function
            Call FK01_CalcMonSimYmd(txtTanaYmd.Text, PO_nsk.MON_SIMYMD)
            PO_nsk.DEN_YMD = txtTanaYmd.Text

            PO_nsk.DENKU_CD = "713"

            ' Only the issuing warehouse is set, so every detail difference is recorded against
            ' the chosen warehouse.
            PO_nsk.NYUSOUKO_CD = ""
            PO_nsk.SYUSOUKO_CD = txtSyuSoukoCd.Text

            PO_nsk.TAN_CD = FK01.gstrInpMan
            PO_nsk.BUKA_CD = FK01.gstrInpBuka
            PO_nsk.JIGYOU_CD = FK01.gstrInpJigyou
            PO_nsk.INPMAN = FK01.gstrInpMan
            PO_nsk.KousinSiji = CLS_D41_Nsk.enmKouSiji.Add

            MakeTanaHD = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

    End Function

    Private Function MakeTanaBD(ByRef PI_meiSeq As Integer,
                                ByRef PI_txtOneLine() As String,
                                ByRef PI_nsk As CLS_D41_Nsk.gtypNskHd,
                                ByRef PO_bd As CLS_D41_Nsk.gtypNskBd,
                                ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 for a detail to add, 15 when there is no difference to record, and -255 on
        ' error.
        MakeTanaBD = -255

        Dim new_Sum As FK11.gtypFK11RuikeiSum = New FK11.gtypFK11RuikeiSum

        Try
            PO_ErrMsg = ""

            PO_bd.Initialize()
            PO_bd.MEI_SEQ = PI_meiSeq
            PO_bd.LINE_NO = PI_meiSeq
            PO_bd.DENKU_CD = "713"

            PO_bd.HIN_CD = PI_txtOneLine(itemIdx.hinCd)
            ' Searches again with SiyoAll to reload FK02.gusrFK02_Hin for this row, which supplies
            ' HIN_NM and, later, TANI_NM.
            If FK02.FK02_Search_Hin(PI_txtOneLine(itemIdx.hinCd), False, Nothing, FK02.FK02Siyokbn.SiyoAll) <> 0 Then Exit Function
            PO_bd.HIN_NM1 = FK02.gusrFK02_Hin.HIN_NM

            PO_bd.KIKAKU = PI_txtOneLine(itemIdx.kikaku)

            PO_bd.HIN_SYU_CD = ""

            ' Fetches the accumulated quantities for this warehouse, item and kikaku as of the
            ' slip date.
            If FK11.GetRuikeiSum(
                           PI_nsk.SYUSOUKO_CD,
                           PO_bd.HIN_CD,
                           PO_bd.KIKAKU,
                           PI_nsk.DEN_YMD,
                           new_Sum,
                           PO_ErrMsg,
                           "",
                           0,
                           True,
                           False) < 0 Then
                Exit Function
            End If

            ' Detail quantity = SUR + MI_SEIBI_SUR − counted. Example: 10 + 2 − 9 = 3. The result
            ' is positive when the count is below the total and negative when it is above.
            PO_bd.SUR = new_Sum.SUR + new_Sum.MI_SEIBI_SUR - CDec(PI_txtOneLine(itemIdx.tanaSur))

            If PO_bd.SUR = 0 Then  '数量ゼロ（在庫と一致している場合）
                MakeTanaBD = 15
                Exit Function
            End If

            PO_bd.TANI_NM = FK02.gusrFK02_Hin.TANI_NM

            PO_bd.KousinSiji = CLS_D41_Nsk.enmKouSiji.Add

            MakeTanaBD = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

    End Function

#End Region

    '=========================================================
    '処理概要：参照ボタン処理
    '=========================================================
    Private Sub btnSansyo_Click(sender As Object, e As System.EventArgs) Handles btnSansyo.Click

        ' Prefills the dialog from the current path. If that path has no directory, the dialog
        ' starts in gstrMyTmpDirNm.
        Dim strPath As String = ""
        Dim strFileName As String = ""

        Call Com05_PathSeparate(Trim(txtFilePath.Text), strPath, strFileName)

        ofd.FileName = strFileName

        If strPath <> "" Then
            ofd.InitialDirectory = strPath
        Else
            ofd.InitialDirectory = FK01.gstrMyTmpDirNm
        End If

        ofd.Filter = "テキストファイル(*.txt)|*.txt|すべてのファイル(*.*)|*.*"
        ofd.FilterIndex = 1
        ofd.Title = "インポートファイルを選択してください"
        ' RestoreDirectory puts the process's current directory back after the dialog closes.
        ofd.RestoreDirectory = True

        ' The path box changes only when the user confirms a file. Cancel leaves it as it was.
        If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtFilePath.Text = ofd.FileName
        End If

    End Sub

End Class
