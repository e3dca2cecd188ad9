' Journal output for the form: it restores the last saved output conditions, checks them, asks for
' a target text file, runs journal creation and prints the journal list. SubMakeSiwakeTxt drives
' one run. It calls ErrCheck_Joken, then InputFileName, then SiwakeProc, and stops at the first
' nonzero result. The chosen options sit in module-level g_ variables, which Read_C33_KOUSIN fills
' and the radio buttons mirror. The run also fills the date globals that SiwakeProc reads.
' SubMakeSiwakeXls sizes its progress bar from MDL_F21_001.g_SiwakeByKessan, skipping index 0, as
' the file-count message does. Functions here return 0 on success and -255 on an unexpected
' failure.
Imports System.Data.SqlClient
Imports MiteRio.MDL_F21_001
Imports MiteRio.FK01

Partial Public Class FRM_F21_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Loads the most recent saved update-history row for the current company and copies each
    ''' stored option into both its global variable and its control. Returns 0 when a row was read,
    ''' 15 when defaults were applied instead, and -255 otherwise, with PO_ErrMsg set for other
    ''' database results and for exceptions.
    ''' </summary>
    Private Function Read_C33_KOUSIN(ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 unless a Select branch below sets another code, so both the database-failure
        ' branch and the Catch path return it.
        Read_C33_KOUSIN = -255

        Dim nAnswer As Com01Def.Com01Err
        Dim strSQL As String
        Dim tmpDs As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            strSQL = ""
            strSQL += "SELECT TOP 1 "
            strSQL += " SKR.* "
            strSQL += "FROM "
            strSQL += " C33_KOUSIN AS SKR "
            strSQL += "WHERE "
            ' Single quotes in the company code are doubled so the value cannot end the SQL string
            ' literal early.
            strSQL += " SKR.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
            strSQL += "ORDER BY "
            ' TOP 1 together with the descending UPDATE_YMD order picks only the latest saved run
            ' for this company.
            strSQL += " SKR.UPDATE_YMD DESC "

            tmpDs = New DataSet
            nAnswer = gcnnMain.ExecuteAdapter(strSQL, tmpDs, "")

            Select Case nAnswer
                Case Com01Def.Com01Err.Ok
                    ' Only row 0 is read, which is the single row the TOP 1 query can return.
                    With tmpDs.Tables(0).Rows(0)
                        g_nOutKbn = CType(CInt(.Item("OUTKBN")), genmOutKbn)

                        '赤黒環境区分が「有り」の場合
                        If gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                            ' When the akakuro tenki setting is Ari, the stored output class is
                            ' ignored and Mi is always used, so the Sumi radio is never selected
                            ' on load.
                            g_nOutKbn = genmOutKbn.Mi
                        End If

                        If g_nOutKbn = genmOutKbn.Sumi Then
                            radOutKbn_Sumi.Checked = True
                        Else
                            radOutKbn_Mi.Checked = True
                        End If

                        txtDenYmd_Fr.Text = CType(Com06_99toDD(CType(.Item("KIKAN_FROM"), String).Trim), String)
                        txtDenYmd_To.Text = CType(.Item("KIKAN_TO"), String).Trim

                        g_nSyutuKjn = CType(CInt(.Item("SYUTUKJN")), genmSyutuKjn)
                        ' The Den basis shows only the period controls. Any other basis is treated
                        ' as the closing-month mode: the end date box and its label are hidden and
                        ' the settlement-date controls are shown.
                        If g_nSyutuKjn = genmSyutuKjn.Den Then
                            radSyutuKjn_Den.Checked = True
                            lblKessan.Visible = False
                            lblKessanYmd.Visible = False
                            pnlKessan.Visible = False
                            txtKessanYmd.Visible = False
                        Else
                            radSyutuKjn_Sime.Checked = True
                            txtDenYmd_To.Visible = False
                            Label10.Visible = False
                            lblKessan.Visible = True
                            lblKessanYmd.Visible = True
                            pnlKessan.Visible = True
                            txtKessanYmd.Visible = True
                        End If
                        ' Values other than before and after select the Nasi radio, while
                        ' g_nKessan keeps the raw stored value.
                        g_nKessan = CType(CInt(.Item("KESSANKJN")), genmKessan)
                        If g_nKessan = genmKessan.before Then
                            radBfKessan.Checked = True
                        ElseIf g_nKessan = genmKessan.after Then
                            radAfKessan.Checked = True
                        Else
                            radNasi.Checked = True
                        End If
                        txtKessanYmd.Text = CType(Com06_99toDD(CType(.Item("KESSAN_YMD"), String).Trim), String)


                        ' The four tenki blocks share one mapping. A stored value that matches
                        ' none of the four named cases ticks the None radio, but the global still
                        ' holds the raw value, which ErrCheck_Joken later compares with
                        ' genmTenkiKbn.None.
                        g_nUriTenkiKbn = CType(CInt(.Item("TENKIKBN_URI")), genmTenkiKbn)
                        Select Case g_nUriTenkiKbn
                            Case genmTenkiKbn.Denpyo
                                radUriTenkiKbn_Denpyo.Checked = True
                            Case genmTenkiKbn.DayGrp
                                radUriTenkiKbn_DayGrp.Checked = True
                            Case genmTenkiKbn.ToriskGrp
                                radUriTenkiKbn_ToriskGrp.Checked = True
                            Case genmTenkiKbn.Gokei
                                radUriTenkiKbn_Gokei.Checked = True
                            Case Else
                                radUriTenkiKbn_None.Checked = True
                        End Select

                        g_nNykTenkiKbn = CType(CInt(.Item("TENKIKBN_NYK")), genmTenkiKbn)
                        Select Case g_nNykTenkiKbn
                            Case genmTenkiKbn.Denpyo
                                radNykTenkiKbn_Denpyo.Checked = True
                            Case genmTenkiKbn.DayGrp
                                radNykTenkiKbn_DayGrp.Checked = True
                            Case genmTenkiKbn.ToriskGrp
                                radNykTenkiKbn_ToriskGrp.Checked = True
                            Case genmTenkiKbn.Gokei
                                radNykTenkiKbn_Gokei.Checked = True
                            Case Else
                                radNykTenkiKbn_None.Checked = True
                        End Select

                        g_nSirTenkiKbn = CType(CInt(.Item("TENKIKBN_SIR")), genmTenkiKbn)
                        Select Case g_nSirTenkiKbn
                            Case genmTenkiKbn.Denpyo
                                radSirTenkiKbn_Denpyo.Checked = True
                            Case genmTenkiKbn.DayGrp
                                radSirTenkiKbn_DayGrp.Checked = True
                            Case genmTenkiKbn.ToriskGrp
                                radSirTenkiKbn_ToriskGrp.Checked = True
                            Case genmTenkiKbn.Gokei
                                radSirTenkiKbn_Gokei.Checked = True
                            Case Else
                                radSirTenkiKbn_None.Checked = True
                        End Select

                        g_nShaTenkiKbn = CType(CInt(.Item("TENKIKBN_SHA")), genmTenkiKbn)
                        Select Case g_nShaTenkiKbn
                            Case genmTenkiKbn.Denpyo
                                radShaTenkiKbn_Denpyo.Checked = True
                            Case genmTenkiKbn.DayGrp
                                radShaTenkiKbn_DayGrp.Checked = True
                            Case genmTenkiKbn.ToriskGrp
                                radShaTenkiKbn_ToriskGrp.Checked = True
                            Case genmTenkiKbn.Gokei
                                radShaTenkiKbn_Gokei.Checked = True
                            Case Else
                                radShaTenkiKbn_None.Checked = True
                        End Select

                        ' The four fukugou flags are cast straight from the row to Boolean and
                        ' copied to their checkboxes.
                        g_bUriFukugou = CType(.Item("FUKUGOU_URI"), Boolean)
                        chkUriFukugou.Checked = g_bUriFukugou

                        g_bNykFukugou = CType(.Item("FUKUGOU_NYK"), Boolean)
                        chkNykFukugou.Checked = g_bNykFukugou

                        g_bSirFukugou = CType(.Item("FUKUGOU_SIR"), Boolean)
                        chkSirFukugou.Checked = g_bSirFukugou

                        g_bShaFukugou = CType(.Item("FUKUGOU_SHA"), Boolean)
                        chkShaFukugou.Checked = g_bShaFukugou

                        ' The tekiyou settings are restored into globals only, since no control on
                        ' this form is set from them.
                        g_nUriTekiyou = CType(.Item("TEKIYOU_URI"), genmTekiyou)
                        g_nNykTekiyou = CType(.Item("TEKIYOU_NYK"), genmTekiyou)
                        g_nSirTekiyou = CType(.Item("TEKIYOU_SIR"), genmTekiyou)
                        g_nShaTekiyou = CType(.Item("TEKIYOU_SHA"), genmTekiyou)

                    End With
                    Read_C33_KOUSIN = 0

                ' For the Inv result nothing is read. Every option is reset to a fixed default:
                ' class Mi, Den basis with settlement controls hidden, Nasi, Denpyo for all four
                ' tenki kinds, fukugou off and DataNo for tekiyou.
                Case Com01Def.Com01Err.Inv
                    g_nOutKbn = genmOutKbn.Mi
                    radOutKbn_Mi.Checked = True

                    txtDenYmd_Fr.Text = ""
                    txtDenYmd_To.Text = ""

                    g_nSyutuKjn = genmSyutuKjn.Den
                    radSyutuKjn_Den.Checked = True
                    lblKessan.Visible = False
                    lblKessanYmd.Visible = False
                    pnlKessan.Visible = False
                    txtKessanYmd.Visible = False

                    g_nKessan = genmKessan.Nasi
                    radNasi.Checked = True
                    txtKessanYmd.Text = ""

                    g_nUriTenkiKbn = genmTenkiKbn.Denpyo
                    radUriTenkiKbn_Denpyo.Checked = True
                    g_nNykTenkiKbn = genmTenkiKbn.Denpyo
                    radNykTenkiKbn_Denpyo.Checked = True
                    g_nSirTenkiKbn = genmTenkiKbn.Denpyo
                    radSirTenkiKbn_Denpyo.Checked = True
                    g_nShaTenkiKbn = genmTenkiKbn.Denpyo
                    radShaTenkiKbn_Denpyo.Checked = True

                    g_bUriFukugou = False
                    chkUriFukugou.Checked = g_bUriFukugou
                    g_bNykFukugou = False
                    chkNykFukugou.Checked = g_bNykFukugou
                    g_bSirFukugou = False
                    chkSirFukugou.Checked = g_bSirFukugou
                    g_bShaFukugou = False
                    chkShaFukugou.Checked = g_bShaFukugou

                    g_nUriTekiyou = genmTekiyou.DataNo
                    g_nNykTekiyou = genmTekiyou.DataNo
                    g_nSirTekiyou = genmTekiyou.DataNo
                    g_nShaTekiyou = genmTekiyou.DataNo

                    Read_C33_KOUSIN = 15

                ' Any other database result leaves the return value at -255 and only sets the
                ' message.
                Case Else
                    PO_ErrMsg = "仕訳作成更新履歴の読み込みに失敗しました。"
            End Select

        Catch ex As Exception
            ' StackTrace(0) starts at the current method, so frame 0 names this function and its
            ' class in the message.
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            ' Disposal errors are swallowed so cleanup cannot replace the result or message
            ' already set.
            Try
                If Not tmpDs Is Nothing Then
                    tmpDs.Dispose()
                    tmpDs = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try
    End Function

    ''' <summary>
    ''' Runs one journal text creation from the Execute action. The form is disabled during the run,
    ''' and every exit path passes through Finally. Finally re-enables the form, moves focus and
    ''' shows any message once.
    ''' </summary>
    Private Sub SubMakeSiwakeTxt()
        Dim sErrMsg As String = ""
        Dim oFocusCtl As Control = Nothing

        Try
            Me.Enabled = False

            '出力対象月が「締月」の場合
            If g_nSyutuKjn = genmSyutuKjn.Sime Then
                ' In closing-month mode the end date box is hidden. Copying the start date into it
                ' lets the range check in ErrCheck_Joken pass and gives the end field a value.
                txtDenYmd_To.Text = txtDenYmd_Fr.Text
            End If

            '条件の入力チェック
            If ErrCheck_Joken(oFocusCtl, sErrMsg) <> 0 Then
                ' A failed check returns here. Finally then focuses the control ErrCheck_Joken
                ' chose and shows its message. When the user answered No to a continue prompt, the
                ' message is empty and only focus moves.
                Exit Sub
            End If

            'Txtのヘッダー行を設定を行うかどうか
            g_bNeedTxtHeader = False

            ' A cancelled dialog returns 50 and a failed delete returns -100. InputFileName shows
            ' its own messages, so none is set here.
            If InputFileName(g_sSiwakeTxt_FullPath) <> 0 Then
                Exit Sub
            End If

            ' The operation log is written only after the checks and the file choice succeed.
            FK01_WriteOpeLog("実行", Return_OpeLogDetail())
            g_sDenYmdFr = txtDenYmd_Fr.Text

            If g_nSyutuKjn = genmSyutuKjn.Den Then
                g_sDenYmdTo = txtDenYmd_To.Text
            Else
                ' The end date is passed on as empty outside Den mode, even though the hidden box
                ' holds the copied start date.
                g_sDenYmdTo = ""
            End If

            If g_nKessan <> genmKessan.Nasi Then
                g_sKessanYmd = txtKessanYmd.Text
            Else
                ' The settlement date is passed on only when a before or after option is selected.
                g_sKessanYmd = ""
            End If

            ' One server time is taken here and handed to SiwakeProc, so the whole run uses a
            ' single processing time.
            m_sSyoriTime = gcnnMain.GetSvrTime(False)

            '仕訳作成処理
            If SiwakeProc(Me, m_sSyoriTime, sErrMsg) <> 0 Then
                ' SiwakeProc reports its own failure through sErrMsg, which Finally then shows.
                Exit Sub
            Else
                FK01_FncToTopGamen(Me.Handle, "")
            End If

            ' Index 0 of g_SiwakeByKessan is not counted, so the length minus one is the number of
            ' files. For example, a length of 3 reports 2 files and triggers the split-file
            ' wording; a length of 2 means one file.
            If MDL_F21_001.g_SiwakeByKessan.Length > 2 Then
                MessageBox.Show("仕訳作成処理を完了しました。" & vbCrLf & _
                                   "（決算期が異なる仕訳が混在したため、ファイルを分けて" & vbCrLf &
                                   "　作成しました。" & vbCrLf &
                                   "　作成したファイルの総数は " & MDL_F21_001.g_SiwakeByKessan.Length - 1 & " です。）" & vbCrLf & vbCrLf &
                                   "仕訳作成リストの出力を行う場合は[印刷]ボタンを押下して下さい。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("仕訳作成処理を完了しました。" & vbCrLf & vbCrLf & _
                                "仕訳作成リストの出力を行う場合は[印刷]ボタンを押下して下さい。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            ' Switches the form into the post-creation state, and focus goes to btnF11, the print
            ' step the message refers to.
            SubChangeMode(MyMode.AfterSiwake)
            oFocusCtl = btnF11

        Catch ex As Exception
            Dim st As New StackTrace(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            ' Re-enabled before focusing, because a disabled form cannot take focus.
            Me.Enabled = True

            Try
                ' Falls back to the first tab-stop control after pnlJoken when no focus target was
                ' set or the target is disabled. Focus errors are ignored so the error message
                ' below is still shown.
                If oFocusCtl Is Nothing = False AndAlso oFocusCtl.Enabled = True Then
                    oFocusCtl.Focus()
                Else
                    SelectNextControl(Me.pnlJoken, True, True, True, True)
                    ActiveControl.Focus()
                End If

                oFocusCtl = Nothing
            Catch ex As Exception

            End Try

            ' This is the single place where the run's error text reaches the user.
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Checks the output conditions in a fixed order and stops at the first failure. It returns 0
    ''' only when every check passes. On failure it returns -255 and sets PO_FocusCtl to the field
    ''' to correct. PO_ErrMsg is empty when the user declined a continue prompt, so the caller shows
    ''' nothing.
    ''' </summary>
    Private Function ErrCheck_Joken(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String) As Integer
        ErrCheck_Joken = -255

        Try
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            '期首残高ボタン以外が選択されている場合はエラーチェック
            If g_nKessan <> genmKessan.before Then
                ' The period is required only when the before option is not selected.
                If Not txtDenYmd_Fr.Value.HasValue Then
                    PO_FocusCtl = txtDenYmd_Fr
                    PO_ErrMsg = "出力期間を入力して下さい。"
                    Exit Function
                End If
                If Not txtDenYmd_To.Value.HasValue Then
                    PO_FocusCtl = txtDenYmd_To
                    PO_ErrMsg = "出力期間を入力して下さい。"
                    Exit Function
                End If
            End If

            'エラーチェック（自<=至）
            If txtDenYmd_Fr.Text > txtDenYmd_To.Text Then
                ' Both dates are compared as text, not as parsed dates. This check runs even when
                ' the period was not required.
                PO_FocusCtl = txtDenYmd_To
                PO_ErrMsg = "出力期間の範囲指定が不正です。"
                Exit Function
            End If

            '期首残高ボタン以外が選択されている場合はエラーチェック
            If g_nKessan <> genmKessan.before Then
                '入力許可範囲チェック
                If Trim(gunyINP_MIN_YMD) <> "" Then
                    ' Dates outside the allowed input window are not hard errors: the user may
                    ' confirm and continue. An empty limit setting skips the check.
                    If gunyINP_MIN_YMD > txtDenYmd_Fr.Text Then
                        ' The form is enabled for the prompt so focus can go to the offending
                        ' field, then disabled again for the rest of the run. No is the default
                        ' button.
                        Me.Enabled = True
                        txtDenYmd_Fr.Focus()
                        Dim result As DialogResult = MessageBox.Show("出力期間には、入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。" & vbCrLf & "続行しますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                        Me.Enabled = False

                        ' Yes clears both outputs and checking goes on. No ends the check with an
                        ' empty message and focus on the field.
                        If result = Windows.Forms.DialogResult.Yes Then
                            PO_FocusCtl = Nothing
                            PO_ErrMsg = ""
                        Else
                            PO_FocusCtl = txtDenYmd_Fr
                            PO_ErrMsg = ""
                            Exit Function
                        End If
                    End If
                End If

                If Trim(gunyINP_MAX_YMD) <> "" Then
                    If txtDenYmd_To.Text > gunyINP_MAX_YMD Then
                        Me.Enabled = True
                        txtDenYmd_To.Focus()
                        Dim result As DialogResult = MessageBox.Show("出力期間には、入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。" & vbCrLf & "続行しますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                        Me.Enabled = False

                        If result = Windows.Forms.DialogResult.Yes Then
                            PO_FocusCtl = Nothing
                            PO_ErrMsg = ""
                        Else
                            PO_FocusCtl = txtDenYmd_To
                            PO_ErrMsg = ""
                            Exit Function
                        End If
                    End If
                End If
            End If

            ' Both settlement options need a settlement date whose day part matches gunyKESSAN_D.
            ' The day is taken as the two characters from index 6 of the converted value. For
            ' example, if Com06_DDto99 yields 20240331, the day part is 31. A converted value
            ' shorter than eight characters throws, and the Catch reports it.
            Select Case g_nKessan
                Case genmKessan.before
                    '期首残高設定がある場合
                    If txtKessanYmd.Text.Trim = "" Then
                        PO_FocusCtl = txtKessanYmd
                        PO_ErrMsg = "決算日を指定してください。"
                        Exit Function
                    End If
                    '決算日と同じ日が指定されているか
                    If Com06_DDto99(txtKessanYmd.Text).Substring(6, 2) <> gunyKESSAN_D Then
                        PO_FocusCtl = txtKessanYmd
                        PO_ErrMsg = "決算日と同じ日付を設定してください。"
                        Exit Function
                    End If

                Case genmKessan.after
                    '決算設定がある場合
                    '決算がある場合は入力チェックを行う
                    If txtKessanYmd.Text.Trim = "" Then
                        PO_FocusCtl = txtKessanYmd
                        PO_ErrMsg = "決算日を指定してください。"
                        Exit Function
                    End If
                    '決算日と同じ日が指定されているか
                    If Com06_DDto99(txtKessanYmd.Text).Substring(6, 2) <> gunyKESSAN_D Then
                        PO_FocusCtl = txtKessanYmd
                        PO_ErrMsg = "決算日と同じ日付を設定してください。"
                        Exit Function
                    End If
                    ' With the after option, the start date must be strictly later than the
                    ' settlement date, compared as text.
                    If txtDenYmd_Fr.Text <= txtKessanYmd.Text Then
                        PO_FocusCtl = txtDenYmd_Fr
                        PO_ErrMsg = "決算日よりあとの締日を指定してください。"
                        Exit Function
                    End If
            End Select

            '全ての転記種類が「出力なし」の場合
            If g_nUriTenkiKbn = genmTenkiKbn.None AndAlso _
                g_nNykTenkiKbn = genmTenkiKbn.None AndAlso _
                g_nSirTenkiKbn = genmTenkiKbn.None AndAlso _
                g_nShaTenkiKbn = genmTenkiKbn.None Then
                ' At least one of the four tenki kinds must produce output. Focus goes to the
                ' sales None radio.
                PO_FocusCtl = radUriTenkiKbn_None
                PO_ErrMsg = "転記種類が全て「出力なし」になっています。"
                Exit Function
            End If


            ' Reached only when no check above exited.
            ErrCheck_Joken = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try
    End Function

    '''<summary>
    '''Txtファイル保存先パスとファイル名を入力する
    '''</summary>
    '''<param name="PO_FullPath">（O) txtファイルのフルパスを返す。</param>
    '''<returns>正常終了時は0を返す</returns>
    Private Function InputFileName(ByRef PO_FullPath As String) As Integer
        ' Stays -255 for unexpected errors, which the Finally block shows as a message.
        InputFileName = -255

        Dim sErrMsg As String = ""

        Try
            PO_FullPath = ""

            Dim sDefaultDir As String = m_sSiwakeTxt_Dir
            ' A trailing backslash is added so the folder and file name can be joined directly.
            If Strings.Right(sDefaultDir, 1) <> "\" Then
                sDefaultDir = sDefaultDir & "\"
            End If
            ' The suggested file name carries the server time, formatted with the invariant
            ' culture so the digits do not depend on the local settings.
            Dim sDefaultFile As String = "弥生仕訳データ_手動取込用_" & _
                                         Com06_ToDate(gcnnMain.GetSvrTime(False), DATESTR_TYPE.ALL).ToString("yyMMdd_HHmm", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ".txt"

            With SaveFileDialog1
                .Title = "出力先txtファイルの指定"
                .Filter = "テキストファイル (*.txt)|*.txt"
                .DefaultExt = "txt"
                .CheckPathExists = True
                ' The dialog confirms overwriting, so an existing file is only deleted below after
                ' the user has agreed.
                .OverwritePrompt = True

                .InitialDirectory = sDefaultDir
                .FileName = sDefaultDir & sDefaultFile
            End With

            ' Cancel returns 50 with no message, and the caller simply stops.
            If SaveFileDialog1.ShowDialog <> Windows.Forms.DialogResult.OK Then
                InputFileName = 50
                Exit Function
            End If

            PO_FullPath = SaveFileDialog1.FileName
            ' Splits the chosen path back into its folder and file name, reusing the two default
            ' variables.
            Com05_PathSeparate(PO_FullPath, sDefaultDir, sDefaultFile)

            ' Dir returns the file name when the file exists, so a match means the chosen file is
            ' present. It is deleted so the new output starts empty.
            If Dir(PO_FullPath) = sDefaultFile Then
                Try
                    Kill(PO_FullPath)
                Catch ex As Exception
                    ' The message is shown by the Finally block, even though Exit Function leaves
                    ' from inside the nested handler.
                    InputFileName = -100
                    sErrMsg = "既存Textファイルの削除に失敗しました。"
                    Exit Function
                End Try
            End If

            ' The chosen folder is kept as the next default, but only after a successful choice.
            m_sSiwakeTxt_Dir = sDefaultDir

            ' Finally still runs on this exit, but sErrMsg is empty, so no message appears.
            InputFileName = 0
            Exit Function

        Catch ex As Exception
            Dim st As New StackTrace(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Function


    ''' <summary>
    ''' Produces the journal list report from the journal data already held in g_SiwakeByKessan.
    ''' m_bMadeXls is set only when ReportOut succeeds, and any error text is shown once in Finally.
    ''' </summary>
    Private Sub SubMakeSiwakeXls()
        Dim sErrMsg As String = ""

        Try
            FK01_WriteOpeLog("印刷", "仕訳作成リストの出力")

            Me.Enabled = False

            With m_Step_MakeXls
                ' Progress state is reset before each report so a repeated print does not carry
                ' over earlier counts.
                .StepNo = 0
                .PbrVal = 0
                .PbrMax = 0

                ' The maximum sums each group's Siwake length minus one, skipping index 0 of both
                ' arrays. For example, groups with Siwake lengths 11 and 6 give a maximum of 10 +
                ' 5 = 15.
                For ii As Integer = 1 To MDL_F21_001.g_SiwakeByKessan.Length - 1
                    .PbrMax += (MDL_F21_001.g_SiwakeByKessan(ii).Siwake.Length - 1)
                Next
            End With

            ' ReportOut supplies its own error text through sErrMsg, and Finally shows it.
            If ReportOut(sErrMsg) <> 0 Then
                Exit Sub
            End If


            ' Reached only after ReportOut returned 0.
            m_bMadeXls = True
            Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            Me.Enabled = True

            ' Setting TopMost on and then off brings the form to the front after the report
            ' without keeping it above other windows.
            TopMost = True : TopMost = False

            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
End Class
