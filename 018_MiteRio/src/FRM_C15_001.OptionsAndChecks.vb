' Loads operation-master settings into the form's option controls and validates the user's edits
' before they are saved. SetCtrlOption looks up rows of a keyed DataTable by setting name and, for
' each row found, fills that option's title, combo and caption; it copies each value into both
' Text and Tag, so the loaded value is kept beside the editable one. FncErrCheck reads the
' spread's old and new value columns and checks only the rows that changed. It then checks the
' deposit slip-type fields, the log retention months and the Web Report settings, asking for
' confirmation where a change has side effects. It returns 0 when every check passes and -255
' otherwise, with any message shown from its Finally block.
Partial Public Class FRM_C15_001
    Inherits FRM_COM01_001

#Region "運用マスタ設定"
    ''' <summary>
    ''' PO_dt must have a primary key on the setting-name column, because DataTable.Rows.Find throws
    ''' MissingPrimaryKeyException without one. When a key has no row, its title, combo and caption
    ''' are left exactly as they were, including their visibility.
    ''' </summary>
    Private Sub SetCtrlOption(ByRef PO_dt As DataTable, ByVal PI_kaisiYmd As String)
        Dim strKeyNm As String = ""
        Dim dr As DataRow
        Dim lblTitle As Label = Nothing
        Dim cboBox As Ctl_GcColorCombo = Nothing
        Dim lblCaption As Label = Nothing

        Dim intCnt As Integer

        ' Each index from 0 to 4 picks one option key together with its title label, combo and
        ' caption label, so all five options share the lookup-and-fill code below.
        For intCnt = 0 To 4
            ' The combo is cleared on each pass so that the Nothing checks below never act on the
            ' combo left over from the previous option.
            cboBox = Nothing

            Select Case intCnt
                Case 0
                    strKeyNm = "MIHARAI_OPTION"
                    lblTitle = lblTitleMIHARAI_OPTION
                    cboBox = cboMIHARAI_OPTION
                    lblCaption = lblMIHARAI_OPTION
                Case 1
                    strKeyNm = "OPTION_SIR_KANRI"
                    lblTitle = lblTitleOPTION_SIR_KANRI
                    cboBox = cboOPTION_SIR_KANRI
                    lblCaption = lblOPTION_SIR_KANRI
                Case 2
                    strKeyNm = "FB_HIKI_NYUKIN_OPTION"
                    lblTitle = lblTitleFB_HIKI_NYUKIN_OPTION
                    cboBox = cboFB_HIKI_NYUKIN_OPTION
                    lblCaption = lblFB_HIKI_NYUKIN_OPTION
                Case 3
                    strKeyNm = "W_SIR_AUTO_OPTION"
                    lblTitle = lblTitleW_SIR_AUTO_OPTION
                    cboBox = cboW_SIR_AUTO_OPTION
                    lblCaption = lblW_SIR_AUTO_OPTION
                Case 4
                    strKeyNm = "WR_OPTION"
                    lblTitle = lblTitleWEB_REPORT_OPTION
                    cboBox = cboWEB_REPORT_OPTION
                    lblCaption = lblWEB_REPORT_OPTION

            End Select

            '検索対象のキー項目のレコードを運用マスタに対して検索する。	
            dr = PO_dt.Rows.Find(strKeyNm)

            ' The controls are only shown once a master row exists, so an option missing from the
            ' master keeps whatever visibility the designer gave it.
            If Not dr Is Nothing Then
                lblTitle.Visible = True

                If Not cboBox Is Nothing Then
                    cboBox.Visible = True
                End If

                If Not lblCaption Is Nothing Then
                    lblCaption.Visible = True
                End If

                lblTitle.Text = Trim(CStr(dr("KEY_NM")))

                If Not cboBox Is Nothing Then
                    ' The combo's selection comes from the stored value. The same value goes into
                    ' Tag so the value loaded from the master stays available after the user picks
                    ' another item.
                    FK04_GetComboSelectIndex(cboBox, CStr(dr("UNYO_VAL")), True, 0, 0)

                    cboBox.Tag = CStr(dr("UNYO_VAL"))
                End If

                lblCaption.Text = Trim(CStr(dr("CAPTION")))
            End If
        Next

        'FAQバージョン番号の設定
        dr = PO_dt.Rows.Find("FAQ_VerNo")
        ' A missing row leaves the FAQ version empty in both Text and Tag, so Text and Tag always
        ' start out equal.
        If dr Is Nothing Then
            txtFAQ_VerNo.Text = ""
            txtFAQ_VerNo.Tag = ""
        Else
            txtFAQ_VerNo.Text = CStr(dr("UNYO_VAL")).Trim
            txtFAQ_VerNo.Tag = CStr(dr("UNYO_VAL")).Trim
        End If

        'FAQユーザーIDの設定
        dr = PO_dt.Rows.Find("FAQ_UserId")
        If dr Is Nothing Then
            txtFAQ_UserId.Text = ""
            txtFAQ_UserId.Tag = ""
        Else
            txtFAQ_UserId.Text = CStr(dr("UNYO_VAL")).Trim
            txtFAQ_UserId.Tag = CStr(dr("UNYO_VAL")).Trim
        End If

        'FAQ URLの設定
        lblFAQ_Url.Text = GetFAQ_Url(txtFAQ_VerNo.Text, txtFAQ_UserId.Text)

        'オペレーションログ保持月数
        dr = PO_dt.Rows.Find("LOGSAVE_MONTH")
        ' With no master row, the retention period falls back to 3 months in both Text and Tag,
        ' and the caption is left blank. FncErrCheck later enforces the range 1 to 12 on this
        ' value.
        If dr Is Nothing Then
            txtOpelogSaveMo.Text = "3"
            lblOpelogSaveMo.Text = ""
            txtOpelogSaveMo.Tag = "3"
        Else
            txtOpelogSaveMo.Text = CStr(dr("UNYO_VAL")).Trim
            lblOpelogSaveMo.Text = Trim(CStr(dr("CAPTION")))
            txtOpelogSaveMo.Tag = CStr(dr("UNYO_VAL")).Trim
        End If


        'WebReport契約ＩＤの設定
        dr = PO_dt.Rows.Find("WR_KEIYAKU_ID")
        ' Each of the four Web Report fields follows the same pattern: an empty value and caption
        ' when the key is absent, otherwise the trimmed value in Text and Tag and the caption in
        ' the label.
        If dr Is Nothing Then
            txtWEB_REPORT_OP_KeiyakuId.Text = ""
            lblWEB_REPORT_OP_KeiyakuId.Text = ""
            txtWEB_REPORT_OP_KeiyakuId.Tag = ""
        Else
            txtWEB_REPORT_OP_KeiyakuId.Text = CStr(dr("UNYO_VAL")).Trim
            lblWEB_REPORT_OP_KeiyakuId.Text = CStr(dr("CAPTION")).Trim
            txtWEB_REPORT_OP_KeiyakuId.Tag = CStr(dr("UNYO_VAL")).Trim
        End If

        'WebReport　DB サーバ名の設定
        dr = PO_dt.Rows.Find("WR_SERVER_NAME")
        If dr Is Nothing Then
            txtWEB_REPORT_OP_ServerNm.Text = ""
            lblWEB_REPORT_OP_ServerNm.Text = ""
            txtWEB_REPORT_OP_ServerNm.Tag = ""
        Else
            txtWEB_REPORT_OP_ServerNm.Text = CStr(dr("UNYO_VAL")).Trim
            lblWEB_REPORT_OP_ServerNm.Text = CStr(dr("CAPTION")).Trim
            txtWEB_REPORT_OP_ServerNm.Tag = CStr(dr("UNYO_VAL")).Trim
        End If

        'WebReport　DB名の設定
        dr = PO_dt.Rows.Find("WR_DB_NAME")
        If dr Is Nothing Then
            txtWEB_REPORT_OP_DBNm.Text = ""
            lblWEB_REPORT_OP_DBNm.Text = ""
            txtWEB_REPORT_OP_DBNm.Tag = ""
        Else
            txtWEB_REPORT_OP_DBNm.Text = CStr(dr("UNYO_VAL")).Trim
            lblWEB_REPORT_OP_DBNm.Text = CStr(dr("CAPTION")).Trim
            txtWEB_REPORT_OP_DBNm.Tag = CStr(dr("UNYO_VAL")).Trim
        End If

        'WebReport　DB ユーザー名の設定
        dr = PO_dt.Rows.Find("WR_DB_USER_NAME")
        If dr Is Nothing Then
            txtWEB_REPORT_OP_DBUserNm.Text = ""
            lblWEB_REPORT_OP_DBUserNm.Text = ""
            txtWEB_REPORT_OP_DBUserNm.Tag = ""
        Else
            txtWEB_REPORT_OP_DBUserNm.Text = CStr(dr("UNYO_VAL")).Trim
            lblWEB_REPORT_OP_DBUserNm.Text = CStr(dr("CAPTION")).Trim
            txtWEB_REPORT_OP_DBUserNm.Tag = CStr(dr("UNYO_VAL")).Trim
        End If

    End Sub

    ''' <summary>
    ''' Returns 0 only when control reaches the end of the Try block. Every failure leaves through
    ''' Exit Try or Catch with -255, and the Finally block shows the message. A cancelled
    ''' confirmation also returns -255, sometimes with no message at all.
    ''' </summary>
    Private Function FncErrCheck() As Integer
        Dim strMsg As String = ""   'エラーメッセージ	
        Dim intLoopCnt As Integer                               'ループカウンタ	
        ' A row and column both set away from -1 tell Finally to put the spread's editor on the
        ' failing cell before the message is shown.
        Dim intErrRow As Integer = -1                           'エラー行	
        Dim intErrCol As Integer = -1                           'エラー列	
        Dim strKeyValue As String
        Dim strCndVal As String
        Dim intRtn As Integer
        Dim iRtn As Integer                                     'リターンコード	
        Dim intFnRtn As Integer = -255                           '本ファンクションのリターンコード	

        Try
            With spdMain.ActiveSheet       '運用範囲	
                Dim strInp_min_ymd As String = ""
                Dim strInp_max_ymd As String = ""
                Dim strInp_min_ymd_jyuhtu As String = ""
                Dim strInp_max_ymd_jyuhtu As String = ""

                '入力可能年月日FROM/TOを取得
                For intLoopCnt = 0 To .RowCount - 1
                    strKeyValue = .Cells(intLoopCnt, enmCol.UnyoKey).Text
                    Select Case strKeyValue
                        Case "INP_MIN_YMD"
                            strInp_min_ymd = .Cells(intLoopCnt, enmCol.UnyoValNew).Text
                        Case "INP_MAX_YMD"
                            strInp_max_ymd = .Cells(intLoopCnt, enmCol.UnyoValNew).Text
                        Case "INP_MIN_YMD_JYUHTU"
                            strInp_min_ymd_jyuhtu = .Cells(intLoopCnt, enmCol.UnyoValNew).Text
                        Case "INP_MAX_YMD_JYUHTU"
                            strInp_max_ymd_jyuhtu = .Cells(intLoopCnt, enmCol.UnyoValNew).Text
                    End Select
                Next

                '入力チェック	
                For intLoopCnt = 0 To .RowCount - 1
                    ' A row is checked only when its new value differs from the stored value. Rows
                    ' the user left unchanged are never revalidated.
                    If .Cells(intLoopCnt, enmCol.UnyoVal).Text <> .Cells(intLoopCnt, enmCol.UnyoValNew).Text Then

                        '変更されている場合	
                        strKeyValue = .Cells(intLoopCnt, enmCol.UnyoKey).Text    'キー値	
                        strCndVal = .Cells(intLoopCnt, enmCol.UnyoValNew).Text  '対象値	

                        Select Case strKeyValue '項目によってチェック処理を分岐	
                            Case "KESSAN_MD"
                                ' Failures in the spread set the error row and the display column,
                                ' so the editor opens on the offending cell.
                                If strCndVal = "" Then  '対象が空なら、	
                                    strMsg = "決算月日を指定してください"
                                    intErrRow = intLoopCnt
                                    intErrCol = enmCol.UnyoValHyoji
                                    Exit Try
                                ElseIf CInt(Microsoft.VisualBasic.Left$(strCndVal, 2)) >= 1 And CInt(Microsoft.VisualBasic.Left$(strCndVal, 2)) <= 12 Then
                                Else
                                    strMsg = "決算月日はmmddの形式で指定してください。月部分は01～12が指定できます(例：1月15日の場合0115、3月末の場合0399）"
                                    intErrRow = intLoopCnt
                                    intErrCol = enmCol.UnyoValHyoji
                                    Exit Try
                                End If
                                ' The part from the third character on must be 1 to 27 or exactly
                                ' "99". For "0399", CInt gives 99, so the range test fails but the
                                ' "99" test passes. For "0128", 28 fails both tests and is
                                ' rejected.
                                If ((CInt(Microsoft.VisualBasic.Mid$(strCndVal, 3)) >= 1 And CInt(Microsoft.VisualBasic.Mid$(strCndVal, 3)) <= 27) Or Mid(strCndVal, 3) = "99") Then
                                Else
                                    strMsg = "決算月日はmmddの形式で指定してください。日部分は01～27,99が指定できます(例：1月15日の場合0115、3月末の場合0399）"
                                    intErrRow = intLoopCnt
                                    intErrCol = enmCol.UnyoValHyoji
                                    Exit Try
                                End If
                            Case "ZAIKO_KAISI_YMD"
                                If strCndVal = "" Then  '対象が空なら、	
                                    strMsg = "在庫開始日を指定してください"
                                    intErrRow = intLoopCnt
                                    intErrCol = enmCol.UnyoValHyoji
                                    Exit Try
                                End If
                                ' Button2 is the default button, so pressing Enter means No. A
                                ' refusal sets the error cell but no message, so Finally opens the
                                ' editor on that cell without showing a message box.
                                If MessageBox.Show("在庫開始日を変更すると、単品管理しない全ての商品の在庫開始日が変更され、" & vbCrLf & _
                      "単品管理マスタの在庫登録日が、在庫開始日より前のものは、在庫開始日と同日に変更されますがよろしいですか？", _
                      "運用設定", _
                      MessageBoxButtons.YesNo, _
                      MessageBoxIcon.Question, _
                      MessageBoxDefaultButton.Button2) <> System.Windows.Forms.DialogResult.Yes Then
                                    intErrRow = intLoopCnt
                                    intErrCol = enmCol.UnyoValHyoji
                                    Exit Try
                                End If
                            Case "ZEI_SANSYUTU"
                                ' This notice is shown every time the tax calculation method is
                                ' changed. It only informs the user and cannot stop the save.
                                MessageBox.Show("赤黒仕訳ありで会計連動をしている場合、税算出法を変更すると変更前に登録した" & vbCrLf & "伝票を修正・削除した時に会計側と消費税の不一致が発生する場合があります。" & vbCrLf & "ご注意ください", _
                               "運用設定", _
                               MessageBoxButtons.OK, _
                               MessageBoxIcon.Information)
                                ' An empty new value writes "ZEIKIN" into the stored-value column
                                ' rather than the new-value column.
                                If strCndVal = "" Then
                                    .Cells(intLoopCnt, enmCol.UnyoVal).Text = "ZEIKIN"
                                End If
                            Case "TAX_LAST_LINE_NO"
                                If strCndVal = "" Then
                                    ' An empty new value likewise puts "256" into the stored-value
                                    ' column.
                                    .Cells(intLoopCnt, enmCol.UnyoVal).Text = "256"
                                End If
                            Case "INP_MIN_YMD"
                                ' The dates are compared as strings, so the order is correct only
                                ' when both values have the same digit layout. An empty minimum
                                ' sorts before any maximum and passes.
                                If strInp_min_ymd > strInp_max_ymd Then
                                    strMsg = "入力可能年月日の範囲が正しくありません"
                                    intErrRow = intLoopCnt
                                    intErrCol = enmCol.UnyoValHyoji
                                    Exit Try
                                End If
                            Case "INP_MAX_YMD"
                                If strInp_min_ymd > strInp_max_ymd Then
                                    strMsg = "入力可能年月日の範囲が正しくありません"
                                    intErrRow = intLoopCnt
                                    intErrCol = enmCol.UnyoValHyoji
                                    Exit Try
                                End If
                            Case "INP_MIN_YMD_JYUHTU"
                                If strInp_min_ymd_jyuhtu > strInp_max_ymd_jyuhtu Then
                                    strMsg = "受発注入力可能年月日の範囲が正しくありません"
                                    intErrRow = intLoopCnt
                                    intErrCol = enmCol.UnyoValHyoji
                                    Exit Try
                                End If
                            Case "INP_MAX_YMD_JYUHTU"
                                ' The check is written the other way round from the other range
                                ' cases but gives the same result: the row fails only when the
                                ' minimum is greater than the maximum.
                                If strInp_min_ymd_jyuhtu <= strInp_max_ymd_jyuhtu Then
                                Else
                                    strMsg = "受発注入力可能年月日の範囲が正しくありません"
                                    intErrRow = intLoopCnt
                                    intErrCol = enmCol.UnyoValHyoji
                                    Exit Try
                                End If
                            ' These keys are accepted with no check.
                            Case "SEIBI_HIN_CD"
                            Case "SYANAI_SEIBI1_TITLE"
                            Case "SYANAI_SEIBI2_TITLE"
                            Case "SYANAI_SEIBI3_TITLE"
                        End Select
                    End If
                Next

            End With


            ' The checks from here on do not set an error cell, so Finally shows only the message
            ' box.
            If chkNykFuriDenku_Siyo_1.Checked = True Then
                ' Each slip type marked as in use needs a non-blank short name. The four checks
                ' run in order, and only the first failure is reported.
                If txtNykFuriDenku_Rm_1.Text.Trim() = "" Then
                    strMsg = "入金伝区　振込型追加１の伝区略名を指定してください"
                    Exit Try
                End If
            End If
            If chkNykFuriDenku_Siyo_2.Checked = True Then
                If txtNykFuriDenku_Rm_2.Text.Trim() = "" Then
                    strMsg = "入金伝区　振込型追加２の伝区略名を指定してください"
                    Exit Try
                End If
            End If
            If chkNykNebiDenku_Siyo_1.Checked = True Then
                If txtNykNebiDenku_Rm_1.Text.Trim() = "" Then
                    strMsg = "入金伝区　値引型追加１の伝区略名を指定してください"
                    Exit Try
                End If
            End If
            If chkNykNebiDenku_Siyo_2.Checked = True Then
                If txtNykNebiDenku_Rm_2.Text.Trim() = "" Then
                    strMsg = "入金伝区　値引型追加２の伝区略名を指定してください"
                    Exit Try
                End If
            End If

            ' Text is compared with Tag after trimming both, so a short name counts as changed
            ' only when it really differs from the value kept in Tag. Declining the prompt returns
            ' -255 without a message.
            If (txtNykFuriDenku_Rm_1.Text.Trim <> CStr(txtNykFuriDenku_Rm_1.Tag).Trim) OrElse
            (txtNykFuriDenku_Rm_2.Text.Trim <> CStr(txtNykFuriDenku_Rm_2.Tag).Trim) OrElse
            (txtNykNebiDenku_Rm_1.Text.Trim <> CStr(txtNykNebiDenku_Rm_1.Tag).Trim) OrElse
            (txtNykNebiDenku_Rm_2.Text.Trim <> CStr(txtNykNebiDenku_Rm_2.Tag).Trim) Then
                If MessageBox.Show("入金伝区の略名を変更すると過去伝票の伝区略名も変更されます。よろしいですか？", _
                    "運用設定", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                    Exit Try
                End If
            End If
            ' Each checkbox's current state is turned into "1" or "0" and compared with its Tag.
            ' Only a change from in use to not in use asks for confirmation; turning a slip type
            ' on goes ahead silently.
            If ((If(chkNykFuriDenku_Siyo_1.Checked = True, "1", "0")) <> CStr(chkNykFuriDenku_Siyo_1.Tag) AndAlso chkNykFuriDenku_Siyo_1.Checked = False) OrElse
            ((If(chkNykFuriDenku_Siyo_2.Checked = True, "1", "0")) <> CStr(chkNykFuriDenku_Siyo_2.Tag) AndAlso chkNykFuriDenku_Siyo_2.Checked = False) OrElse
            ((If(chkNykNebiDenku_Siyo_1.Checked = True, "1", "0")) <> CStr(chkNykNebiDenku_Siyo_1.Tag) AndAlso chkNykNebiDenku_Siyo_1.Checked = False) OrElse
            ((If(chkNykNebiDenku_Siyo_2.Checked = True, "1", "0")) <> CStr(chkNykNebiDenku_Siyo_2.Tag) AndAlso chkNykNebiDenku_Siyo_2.Checked = False) Then
                If MessageBox.Show("使用していた入金伝区を使用しないに変更すると、その伝区を使用していた入金伝票の修正はできなくなります。よろしいですか？", _
                    "運用設定", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                    Exit Try
                End If
            End If

            ' IsNumeric accepts decimals, so a value with a fractional part is rejected separately.
            If Not IsNumeric(txtOpelogSaveMo.Text) OrElse CDbl(txtOpelogSaveMo.Text) <> Fix(CDbl(txtOpelogSaveMo.Text)) Then
                strMsg = "ログ保持期間は1～12の整数で入力してください"
                Exit Try
            End If

            ' By this point the value is a whole number, so CInt does not round it. For example,
            ' "3.5" was already rejected above, and "13" fails here.
            If CInt(txtOpelogSaveMo.Text) < 1 Or CInt(txtOpelogSaveMo.Text) > 12 Then
                strMsg = "ログ保持期間月数は1～12の範囲で入力してください"
                Exit Try
            End If


            ' Web Report 使用する場合
            If CStr(cboWEB_REPORT_OPTION.SelectedItem.Tag) = "1" Then

                ' Web Report 契約IDの 入力チェック
                If txtWEB_REPORT_OP_KeiyakuId.Text.Trim.Length <> 3 Then
                    strMsg = "WebReport契約者ＩＤは半角英数字３桁のみで指定してください。"
                    Exit Try
                End If

                ' 　WebReport DB名 または サーバー名 の入力チェック
                If txtWEB_REPORT_OP_ServerNm.Text.Trim.Length > 50 OrElse txtWEB_REPORT_OP_DBNm.Text.Trim.Length > 50 Then
                    strMsg = "WebReport サーバ名（またはDB名）は半角英数字５０桁以内で指定してください。"
                    Exit Try
                End If

                ' Web Report 別のDBとの接続設定
                Dim strConnectionString As String
                ' The connection string is built from the trimmed server, database and user values
                ' on the form, so the connection is tried with what the user typed, not with the
                ' stored values.
                strConnectionString = "Data Source=" & txtWEB_REPORT_OP_ServerNm.Text.Trim & ";"
                strConnectionString = strConnectionString & "Initial Catalog=" & txtWEB_REPORT_OP_DBNm.Text.Trim() & ";"
                strConnectionString = strConnectionString & "User ID=" & txtWEB_REPORT_OP_DBUserNm.Text.Trim() & ";"
                strConnectionString = strConnectionString & "Password=YOUR_PASSWORD;"

                '    Web Report DBへ接続し,
                gcnnWebReportOp = New Com01

                'DB接続
                iRtn = gcnnWebReportOp.SetConnectionString(strConnectionString, "")
                ' A negative return means the connection could not be set up, and the object's own
                ' ErrorMessage becomes the text shown by Finally.
                If iRtn < 0 Then
                    strMsg = gcnnWebReportOp.ErrorMessage
                    Exit Try
                End If

                'ログ出力先ディレクトリの設定
                gcnnWebReportOp.m_logDir = FK01.gstrMyLogDirNm

                'Web Report契約マスタを読み込む
                intRtn = MDL_C15_001.GetKeiyakuRecord(txtWEB_REPORT_OP_KeiyakuId.Text.Trim(), strMsg)
                ' A negative result or 15 ends the check with -255, and any text left in strMsg is
                ' shown by Finally.
                If intRtn < 0 OrElse intRtn = 15 Then
                    Exit Try
                End If


            End If

            intFnRtn = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message adds the declaring type
            ' and method name after the exception text.
            Dim trace As New StackTrace
            Dim sf As StackFrame = trace.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                sf.GetMethod.Name

        Finally
            ' A cell-level failure first re-enables the form, makes the spread active and opens
            ' the editor on the failing cell, then shows its message. Clearing strMsg afterwards
            ' stops the general block below from showing the same message again.
            If intErrRow <> -1 And intErrCol <> -1 Then
                Me.Enabled = True
                Me.ActiveControl = spdMain
                ShowEditor(intErrRow, intErrCol)
                If strMsg <> "" Then
                    MessageBox.Show(strMsg, _
                                        "運用設定", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Exclamation)
                    strMsg = ""
                End If
            End If

            ' Messages from checks that do not set an error cell, and from the Catch block, are
            ' shown here. An empty message, as after a declined confirmation, shows nothing.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, _
                    "運用設定", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Exclamation)

            End If

        End Try

        Return intFnRtn

    End Function

#End Region


End Class
