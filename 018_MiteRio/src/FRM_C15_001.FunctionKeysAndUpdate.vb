' Backs the function keys of an operation-settings screen, where the settings are edited in a
' spreadsheet grid plus separate option controls. After settings are read in the background,
' bgWorkerHyoji_RunWorkerCompleted fills the grid and controls from the m_unyoData table. F5
' validates and starts bgWorkerKousin, whose DoWork runs KousinUnyo on the UI thread to collect
' each changed value and write it to the database. The completion handler then reloads and
' redraws. The form is disabled and a progress animation shown from F5 until a completion
' handler's Finally block re-enables it, so every exit path must reach one of those blocks.
Imports System.ComponentModel

Partial Public Class FRM_C15_001
    Inherits FRM_COM01_001

#Region "F3 読込じゃなく再描画に"
    ''' <summary>
    ''' Runs after the read worker finishes and redraws the grid from m_unyoData instead of querying
    ''' again. A negative result switches to the error mode and leaves for the top screen. Every
    ''' exit, including the early Exit Sub calls, passes through Finally, which re-enables the form,
    ''' disposes m_unyoData and shows any collected message.
    ''' </summary>
    Private Sub bgWorkerHyoji_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted
        Dim strMsg As String = ""
        Dim dtb As DataTable
        Dim strKey As String
        Dim drFind As DataRow
        Dim strKaisiYmd As String
        Dim bln入金伝区振込型 As Boolean = False
        Dim LodSpdMain As FarPoint.Win.Spread.SheetView
        Dim intSeq As Integer
        Try

            ' The read worker reports failure as a negative integer in e.Result.
            If CInt(e.Result) < 0 Then
                '画面の初期状態　モード別に
                Call SubChangeMode(MyMode.InitErr)

                Call FK01_FncToTopGamenEx(Me.Handle, strMsg)

                Exit Sub
            End If

            'spdMain
            LodSpdMain = spdMain.ActiveSheet
            ' Table 0 holds one row per setting, keyed by UNYO_KEY and carrying UNYO_VAL, KEY_NM,
            ' CAPTION, HENKO_OK and HYOJI_OK.
            dtb = m_unyoData.Tables(0)
            'Findメソッドを使うために
            dtb.PrimaryKey = New DataColumn() {dtb.Columns("UNYO_KEY")}

            '導入開始日の取得()
            drFind = dtb.Rows.Find("KAISI_YMD")
            ' Without the start date the grid is left unfilled, and only the warning shown in
            ' Finally tells the user.
            If drFind Is Nothing Then
                strMsg = "導入開始日が運用設定マスタにありません"
                Exit Sub
            End If
            strKaisiYmd = Trim(drFind.Item("UNYO_VAL"))

            '追加入金伝区対象 振込型･値引型
            drFind = dtb.Rows.Find("FB_HIKI_NYUKIN_OPTION")
            If drFind Is Nothing Then
                bln入金伝区振込型 = False
            Else
                ' Any non-zero stored value turns the option on, and a missing row counts as off.
                ' The flag later decides whether the five FB_NYUKIN rows are visible.
                bln入金伝区振込型 = (CInt(drFind.Item("UNYO_VAL")) <> 0)
            End If

            'ループ
            For intRow As Integer = 0 To LodSpdMain.Rows.Count - 1
                ' Rows whose key has no matching table row are left untouched, so they keep
                ' whatever the grid held before.
                strKey = LodSpdMain.Cells(intRow, enmCol.UnyoKey).Text
                '行から、ID(キーでFindする)
                drFind = dtb.Rows.Find(strKey)
                If Not drFind Is Nothing Then
                    '表示名
                    LodSpdMain.Cells(intRow, enmCol.KeyNm).Text = Trim(drFind.Item("KEY_NM"))
                    '設定値
                    LodSpdMain.Cells(intRow, enmCol.UnyoVal).Text = Trim(drFind.Item("UNYO_VAL"))
                    ' The same value goes into both UnyoVal and UnyoValNew. KousinUnyo later
                    ' treats a row as changed only when these two columns differ.
                    LodSpdMain.Cells(intRow, enmCol.UnyoValNew).Text = Trim(drFind.Item("UNYO_VAL"))

                    'キャプション
                    LodSpdMain.Cells(intRow, enmCol.Caption).Text = Trim(drFind.Item("CAPTION"))
                    LodSpdMain.Cells(intRow, enmCol.HenkoOk).Text = Trim(drFind.Item("HENKO_OK"))
                    LodSpdMain.Cells(intRow, enmCol.HyojiOk).Text = Trim(drFind.Item("HYOJI_OK"))

                    'キャプションに合わせて値を設定
                    Call SetUnyoValHyoji(spdMain.ActiveSheet, strKey, Trim(CStr(drFind.Item("UNYO_VAL"))), intRow)

                    '値変更を可能にするか(値の設定が終わってから 入金データなしの場合に使用不可に変更する)
                    If strKaisiYmd <> "" And strKaisiYmd <= Now.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo) And LodSpdMain.Cells(intRow, enmCol.HenkoOk).Text <> "1" Then
                        ' Column 3 is the one that is locked or unlocked here; the value display
                        ' column is also locked so the user cannot type into it.
                        SpdComm.SetCellState(spdMain.ActiveSheet, intRow, 3, SpdComm.genmCellState.UnEditable_Skip)
                        LodSpdMain.Cells(intRow, enmCol.UnyoValHyoji).Locked = True
                    Else
                        SpdComm.SetCellState(spdMain.ActiveSheet, intRow, 3, SpdComm.genmCellState.Editable_NoSkip)
                    End If

                    '一覧行表示 * 非表示設定
                    Select Case Trim(CStr(drFind.Item("UNYO_KEY")))
                        Case "FB_NYUKIN_FORMAT", "FB_NYUKIN_SEARCH_SEQSK",
                             "FB_NYUKIN_TESURYO_AUTO", "FB_NYUKIN_TESURYO_MIN",
                             "FB_NYUKIN_TESURYO_MAX"
                            ' Only these five keys depend on the transfer-type option. This
                            ' visibility is set first so that the HyojiOk check below can still
                            ' hide them.
                            LodSpdMain.Rows(intRow).Visible = bln入金伝区振込型
                    End Select

                    '表示可否 値が1以外なら非表示
                    If LodSpdMain.Cells(intRow, enmCol.HyojiOk).Text <> "1" Then
                        ' This runs after the option-based visibility, so a HyojiOk value other
                        ' than "1" hides the row even when the option would show it.
                        LodSpdMain.Rows(intRow).Visible = False
                    End If

                End If
            Next

            'スペースを埋めるため
            intSeq = 0
            ' Numbers only the visible rows in the row header so the numbering has no gaps. For
            ' example, with row 1 hidden, rows 0 and 2 show 1 and 2. A hidden row keeps whatever
            ' header text it had.
            For intRow As Integer = 0 To LodSpdMain.Rows.Count - 1
                If LodSpdMain.Rows(intRow).Visible Then
                    intSeq += 1
                    LodSpdMain.RowHeader.Cells(intRow, 0).Text = intSeq
                End If
                'ReadOnlyの背景色
                LodSpdMain.RowHeader.Rows(intRow).BackColor = gcolorLabelBack
            Next
            'バックのほうのsheet管理用に　開放(必須)
            LodSpdMain = Nothing

            ' Moves to the first cell and scrolls it into view so the grid always opens at its
            ' top.
            spdMain.ActiveSheet.SetActiveCell(0, 0)
            spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest,
                                   FarPoint.Win.Spread.HorizontalPosition.Nearest)


            SetCtrlSonota()

            ' The start date is passed on so these controls can use the same cut-off as the grid.
            Call SetCtrlKaikeiBugyo(dtb, strKaisiYmd)

            '会計ソフト選択により画面項目書き換え
            cboKAIKEI_SOFT_SelectedIndexChanged(Nothing, Nothing)

            '初期表示時は、項目書き換えした後でREADONLYにする
            cboKAIKEI_SOFT.ReadOnly = True

            '比較オプション
            Call SetCtrlOption(dtb, strKaisiYmd)

            '画面の初期状態　モード別に
            Call SubChangeMode(MyMode.Init)


        Catch ex As Exception
            ' GetFrame(0) is this handler itself, so the message names this method rather than
            ' where the exception was thrown.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf +
                        st.GetMethod().ReflectedType.ToString() + vbCrLf +
                        st.GetMethod().Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            Ani_ProgressRev1.EndDsp()

            ' The table is released after every redraw, so it must be read again before this
            ' handler can run another time.
            If Not m_unyoData Is Nothing Then
                m_unyoData.Dispose()
                m_unyoData = Nothing
            End If
            If strMsg <> "" Then
                MessageBox.Show(strMsg,
                                "運用設定",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
#End Region

#Region "F5 好きなだけ"
    ''' <summary>
    ''' F5 checks the input and then starts the update worker. Re-enabling the form is left to the
    ''' worker's completion handler once the worker has started.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
        Dim PA_MSG As String = ""
        Dim flgワーカー呼んだ As Boolean = False

        Try
            ' Closes any open cell editor so a value still being typed is included in the check
            ' and the update.
            HideEditor(True)
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Ani_ProgressRev1.StartDsp()

            'エラーチェック
            If FncErrCheck() < 0 Then
                ' On a check failure Finally sees that the flag is still False, so the form is
                ' re-enabled here.
                Exit Sub
            End If

            ' Set just before the start so Finally leaves the form disabled for
            ' bgWorkerKousin_RunWorkerCompleted to restore.
            flgワーカー呼んだ = True

            '設定値更新
            bgWorkerKousin.RunWorkerAsync()

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PA_MSG = ex.Message + vbCrLf + vbCrLf +
                        st.GetMethod().ReflectedType.ToString() + vbCrLf +
                        st.GetMethod().Name
        Finally
            If Not PA_MSG = String.Empty Then
                MessageBox.Show(PA_MSG,
                                "運用設定",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Warning)
            End If
            ' True only once RunWorkerAsync was reached. If the start itself throws after the flag
            ' is set, the form stays disabled.
            If Not flgワーカー呼んだ Then

                Me.Enabled = True
                Me.Cursor = Cursors.Default

                Ani_ProgressRev1.EndDsp()
            End If
        End Try

    End Sub
#End Region


#Region "F6 Readagain"
    ''' <summary>
    ''' F6 discards the unsaved edits and reads the list again, but only after the user confirms.
    ''' The default button is Yes.
    ''' </summary>
    Protected Overrides Sub SubF6Syori()
        Dim PA_MSG As String = ""

        Try
            If MessageBox.Show("表示内容を破棄して再読み込みを行います。よろしいですか？",
                           "運用設定",
                           MessageBoxButtons.YesNo,
                           MessageBoxIcon.Question,
                               MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.No Then
                Exit Sub
            End If

            Call FncShowItiran()

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PA_MSG = ex.Message + vbCrLf + vbCrLf +
                        st.GetMethod().ReflectedType.ToString() + vbCrLf +
                        st.GetMethod().Name
        Finally
            If Not PA_MSG = String.Empty Then
                MessageBox.Show(PA_MSG,
                                "運用設定",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
#End Region

#Region "F7 何もしない"
    Protected Overrides Sub SubF7Syori()
    End Sub
#End Region

#Region "F8 何もしない"
    Protected Overrides Sub SubF8Syori()
    End Sub
#End Region

#Region "F9 何もしない"
    Protected Overrides Sub SubF9Syori()
    End Sub
#End Region

#Region "F10 何もしない"
    Protected Overrides Sub SubF10Syori()
    End Sub
#End Region

#Region "F11 何もしない"
    Protected Overrides Sub SubF11Syori()
    End Sub
#End Region

#Region "F5の内部処理"
    ''' <summary>
    ''' Marshals KousinUnyo onto the UI thread through Invoke, because it reads the grid and form
    ''' controls. The worker thread only waits for the result.
    ''' </summary>
    Private Sub bgWorkerKousin_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) _
                                      Handles bgWorkerKousin.DoWork
        Dim PA_MSG As String = ""
        Try
            ' -255 is preset so that an exception from Invoke leaves the failure code that the
            ' completion handler checks.
            e.Result = -255
            Dim tt As Integer = -255
            '設定値更新
            tt = CInt(Me.Invoke(New Func(Of Integer)(Function() KousinUnyo(PA_MSG))))
            e.Result = tt
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PA_MSG = ex.Message + vbCrLf + vbCrLf +
                        st.GetMethod().ReflectedType.ToString() + vbCrLf +
                        st.GetMethod().Name
        Finally
            If Not PA_MSG = String.Empty Then
                MessageBox.Show(PA_MSG,
                                "運用設定",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    Private Sub bgWorkerKousin_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) _
                                               Handles bgWorkerKousin.ProgressChanged

    End Sub

    ''' <summary>
    ''' Runs after the update. A result of exactly -255 leaves for the top screen. Any other result
    ''' reads the settings again with GetUnyoInfo and then redraws through FncShowItiran.
    ''' </summary>
    Private Sub bgWorkerKousin_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) _
                                                  Handles bgWorkerKousin.RunWorkerCompleted
        Dim strMsg As String = ""

        Try
            If CInt(e.Result) = -255 Then
                Call FK01_FncToTopGamenEx(Me.Handle, strMsg)
            Else

                ' m_chkKaikeiSoft is not set in this code. When it is True, the user is told to
                ' restart the main menu.
                If m_chkKaikeiSoft = True Then
                    System.Windows.Forms.MessageBox.Show("会計ソフトを変更しました。メインメニューを一旦閉じて再起動してください",
                                                         "運用設定",
                                                         System.Windows.Forms.MessageBoxButtons.OK,
                                                         System.Windows.Forms.MessageBoxIcon.Warning)
                End If

                ' If the re-read fails, the flag is not reset and the grid is not redrawn, but
                ' Finally still re-enables the form.
                If GetUnyoInfo(strMsg, False) < 0 Then Exit Sub

                m_chkKaikeiSoft = False

                '画面再表示
                Call FncShowItiran()
            End If
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf +
                         st.GetMethod().ReflectedType.ToString() + vbCrLf +
                         st.GetMethod().Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            Ani_ProgressRev1.EndDsp()

            If strMsg <> "" Then
                MessageBox.Show(strMsg,
                                "運用設定",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Warning)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Builds the lists of changed settings and writes them through KousinUnyoDB. Returns 0 on
    ''' success and -255 otherwise, with the reason in PO_ErrMsg. lstKey and lstValue, and likewise
    ''' lstKey2 and lstValue2, are parallel lists whose entries must stay paired by index. lstKey3,
    ''' lstKey4 and lstMsg only feed Opedetail.
    ''' </summary>
    Private Function KousinUnyo(ByRef PO_ErrMsg As String) As Integer
        Dim lstKey As New List(Of String)
        Dim lstValue As New List(Of String)
        Dim lstKey2 As New List(Of String)
        Dim lstValue2 As New List(Of String)
        Dim intRtn As Integer = -255
        Dim lstKey3 As New List(Of String)
        Dim lstKey4 As New List(Of String)
        Dim lstMsg As New List(Of String)
        Try
            PO_ErrMsg = ""
            '1.変更のあるもの 
            Dim sheet = spdMain.ActiveSheet
            ' A row counts as changed when its new-value text differs from the stored value loaded
            ' into UnyoVal. The empty Then branch skips rows that are unchanged.
            For intRow As Integer = 0 To sheet.RowCount - 1
                If sheet.Cells(intRow, enmCol.UnyoVal).Text = sheet.Cells(intRow, enmCol.UnyoValNew).Text Then
                Else
                    lstKey.Add(Trim(sheet.Cells(intRow, enmCol.UnyoKey).Text))       'KEY
                    lstValue.Add(Trim(sheet.Cells(intRow, enmCol.UnyoValNew).Text))     '値
                    lstKey3.Add(Trim(sheet.Cells(intRow, enmCol.KeyNm).Text))
                End If
            Next
            sheet = Nothing
            If lstKey3.Count <> 0 Then
                ' The second argument of Opedetail tells apart the three lists passed to it here:
                ' row names are 1, the list from the company step is 2, and the web report
                ' messages are 3.
                Opedetail(lstKey3, 1)
            End If
            'その他項目/購入/入金
            If SetKousinList_Sonota(PO_ErrMsg) < 0 Then Exit Try

            'ログ保管期間
            If Not Trim(txtOpelogSaveMo.Text).Trim = CStr(txtOpelogSaveMo.Tag).Trim Then
                lstKey.Add("LOGSAVE_MONTH")
                lstValue.Add(txtOpelogSaveMo.Text)

                '操作ログ出力
                Call FK01_WriteOpeLog("設定",
                                      "設定後のログ保持期間: " & txtOpelogSaveMo.Text & "ヶ月")
            End If

            '新規会社/既存会社
            If 0 > SetKousinList_kaisyaAll(lstKey2, lstValue2, lstKey4, lstMsg, PO_ErrMsg) Then Exit Try

            ' The combo compares the Tag of the selected item with its own Tag, which holds the
            ' loaded value, and sends the item's Tag as the new value.
            If CStr(cboWEB_REPORT_OPTION.SelectedItem.Tag) <> CStr(cboWEB_REPORT_OPTION.Tag) Then
                lstKey.Add("WR_OPTION")
                lstValue.Add(CStr(cboWEB_REPORT_OPTION.SelectedItem.Tag))
                lstMsg.Add(lblTitleWEB_REPORT_OPTION.Text & ": " & cboWEB_REPORT_OPTION.SelectedItem.Text)
            End If
            If Not Trim(txtWEB_REPORT_OP_KeiyakuId.Text).Trim = CStr(txtWEB_REPORT_OP_KeiyakuId.Tag).Trim Then
                lstKey.Add("WR_KEIYAKU_ID")
                lstValue.Add(txtWEB_REPORT_OP_KeiyakuId.Text)
                lstMsg.Add(lblTitleWEB_REPORT_OP_KeiyakuId.Text & ": " & txtWEB_REPORT_OP_KeiyakuId.Text)
            End If
            If Not Trim(txtWEB_REPORT_OP_ServerNm.Text).Trim = CStr(txtWEB_REPORT_OP_ServerNm.Tag).Trim Then
                lstKey.Add("WR_SERVER_NAME")
                lstValue.Add(txtWEB_REPORT_OP_ServerNm.Text)
                lstMsg.Add(lblTitleWEB_REPORT_OP_ServerNm.Text & ": " & txtWEB_REPORT_OP_ServerNm.Text)
            End If
            If Not Trim(txtWEB_REPORT_OP_DBNm.Text).Trim = CStr(txtWEB_REPORT_OP_DBNm.Tag).Trim Then
                lstKey.Add("WR_DB_NAME")
                lstValue.Add(txtWEB_REPORT_OP_DBNm.Text)
                lstMsg.Add(lblTitleWEB_REPORT_OP_DBNm.Text & ": " & txtWEB_REPORT_OP_DBNm.Text)
            End If
            If Not Trim(txtWEB_REPORT_OP_DBUserNm.Text).Trim = CStr(txtWEB_REPORT_OP_DBUserNm.Tag).Trim Then
                lstKey.Add("WR_DB_USER_NAME")
                lstValue.Add(txtWEB_REPORT_OP_DBUserNm.Text)
                lstMsg.Add(lblTitleWEB_REPORT_OP_DBUserNm.Text & ": " & txtWEB_REPORT_OP_DBUserNm.Text)
            End If

            If lstKey4.Count <> 0 Then
                Opedetail(lstKey4, 2)
            End If
            If lstMsg.Count <> 0 Then
                Opedetail(lstMsg, 3)
            End If
            '　データベース更新
            If KousinUnyoDB(lstKey, lstValue, lstKey2, lstValue2, PO_ErrMsg) < 0 Then Exit Try

            intRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf +
                        st.GetMethod().ReflectedType.ToString() + vbCrLf +
                        st.GetMethod().Name
        End Try

        Return intRtn

    End Function


    ' その他項目・購入伝票・入金伝票　使用区分・略名 
    Private Function SetKousinList_Sonota(ByRef PO_ErrMsg As String) As Integer
        Dim intRtn As Integer = -255
        Try
            PO_ErrMsg = ""

            '入金伝区　追加　振込型１～２ 値引型1~2
            m_nykAddDenkuList.Clear()
            '入金伝区　使用区分/略名
            If If(chkNykFuriDenku_Siyo_1.Checked, "1", "0") <> CStr(chkNykFuriDenku_Siyo_1.Tag) OrElse
               txtNykFuriDenku_Rm_1.Text.Trim <> CStr(txtNykFuriDenku_Rm_1.Tag).Trim Then
                ' Each slot has its own fixed code, here "61W", followed by the use flag as 1 or 0
                ' and the trimmed abbreviation.
                Dim wrk As New typAddNykDenku("61W",
                                              If(chkNykFuriDenku_Siyo_1.Checked, 1, 0), txtNykFuriDenku_Rm_1.Text.Trim)
                m_nykAddDenkuList.Add(wrk)
                Call FK01_WriteOpeLog("更新", "追加入金伝区　振込型１ " &
                            "使用区分：" & If(wrk.SiyoKbn = 1, "使用する", "使用しない") &
                            "  略名:" & wrk.DENKU_RM)
            End If
            If If(chkNykFuriDenku_Siyo_2.Checked, "1", "0") <> CStr(chkNykFuriDenku_Siyo_2.Tag) OrElse
               txtNykFuriDenku_Rm_2.Text.Trim <> CStr(txtNykFuriDenku_Rm_2.Tag).Trim Then
                ' The second transfer-type slot has the same check, using code "61X".
                Dim wrk As New typAddNykDenku("61X",
                                              If(chkNykFuriDenku_Siyo_2.Checked, 1, 0), txtNykFuriDenku_Rm_2.Text.Trim)
                m_nykAddDenkuList.Add(wrk)
                Call FK01_WriteOpeLog("更新", "追加入金伝区　振込型２ " &
                            "使用区分：" & If(wrk.SiyoKbn = 1, "使用する", "使用しない") &
                            "  略名:" & wrk.DENKU_RM)
            End If
            If If(chkNykNebiDenku_Siyo_1.Checked, "1", "0") <> CStr(chkNykNebiDenku_Siyo_1.Tag) OrElse
               txtNykNebiDenku_Rm_1.Text.Trim <> CStr(txtNykNebiDenku_Rm_1.Tag).Trim Then
                ' The first discount-type slot uses code "61Y".
                Dim wrk As New typAddNykDenku("61Y",
                                              If(chkNykNebiDenku_Siyo_1.Checked, 1, 0), txtNykNebiDenku_Rm_1.Text.Trim)
                m_nykAddDenkuList.Add(wrk)
                Call FK01_WriteOpeLog("更新", "追加入金伝区　値引型１ " &
                            "使用区分：" & If(wrk.SiyoKbn = 1, "使用する", "使用しない") &
                            "  略名:" & wrk.DENKU_RM)
            End If
            If If(chkNykNebiDenku_Siyo_2.Checked, "1", "0") <> CStr(chkNykNebiDenku_Siyo_2.Tag) OrElse
               txtNykNebiDenku_Rm_2.Text.Trim <> CStr(txtNykNebiDenku_Rm_2.Tag).Trim Then
                ' The second discount-type slot uses code "61Z".
                Dim wrk As New typAddNykDenku("61Z",
                                              If(chkNykNebiDenku_Siyo_2.Checked, 1, 0), txtNykNebiDenku_Rm_2.Text.Trim)
                m_nykAddDenkuList.Add(wrk)
                Call FK01_WriteOpeLog("更新", "追加入金伝区　値引型２ " &
                            "使用区分：" & If(wrk.SiyoKbn = 1, "使用する", "使用しない") &
                            "  略名:" & wrk.DENKU_RM)
            End If


            intRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf +
                        st.GetMethod().ReflectedType.ToString() + vbCrLf +
                        st.GetMethod().Name
        End Try

        Return intRtn
    End Function

#End Region

End Class
