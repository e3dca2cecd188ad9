' Prints delivery documents, controls which quick-print check boxes the form shows, builds the
' title menu and handles its clicks, and applies and saves the display and function settings held
' in g_Settei. SetMyTitleMenu connects every menu item to TitleMenuItem_Click, which routes by
' item text to printing-free actions such as the settings dialog, font resizing, column-width
' clearing and moving between slips. The settings path runs ChangeFromSettei_Hyoji and then
' ChangeFromSettei_Kinou, which write each value through FK01_WriteUnyoInfo; ReadUnyo_Settei reads
' the same keys back into g_Settei. Every method traps its own exceptions and reports them through
' a message box in its Finally block instead of rethrowing.
Option Strict On
Option Explicit On

Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors


Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

#Region " メンバー変数 "

#End Region
    ''' <summary>
    ''' Prints the shipment document for the current order number m_JyuNew.JDATA_NO on the calling
    ''' thread with no owner form; m_OnPrint_SyukkaList stays True for the whole call so other code
    ''' can tell a print is running.
    ''' </summary>
    Private Sub SyukkaHakko()
        ' Collects any error text; every method here shows it in Finally only when it is
        ' non-empty, so an empty string means success.
        Dim strMsg As String = ""

        Try
            ' Set before printing and reset in Finally, so the flag returns to False even when the
            ' print call throws.
            m_OnPrint_SyukkaList = True

            '納品出荷システムの、納品請求書を印字する
            DeliveryDocumentPrinter.PrintJikko_DL10(Nothing, m_JyuNew.JDATA_NO, False, strMsg)

        Catch ex As Exception
            ' Frame 0 is this method, so the message names the form type and the method that
            ' failed, e.g. "…FRM_D06_001" followed by "SyukkaHakko".
            Dim st As New StackTrace(New StackFrame(0))
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Runs after the message box closes, so the flag stays True while an error is being
            ' shown.
            m_OnPrint_SyukkaList = False
        End Try
    End Sub

    ''' <summary>
    ''' Writes an operation log entry, then prints the invoice either on a background thread running
    ''' NhnSeqHakko or directly with this form as owner, depending on the SokudenPreviewOn INI
    ''' value.
    ''' </summary>
    Private Sub Sokuden_NhnSeq_NoWait()
        Dim strMsg As String = ""

        Try
            'ログ作成
            FK01_WriteOpeLog("発行", "納品請求書, 受注No: " & txtJyuNo.Text)

            Dim strValue As String
            strValue = ""
            ' Reads the value from the FRM_DL11_001 section of this program's INI file, so this
            ' screen shares the setting with that screen.
            Com05_IniGet(FK01.gstrMyPgIniFullPath, "FRM_DL11_001", "SokudenPreviewOn", strValue)
            ' Only the exact text "0" selects the background path; "1", an empty value or anything
            ' else prints synchronously through the Else branch.
            If strValue = "0" Then

                '前回のスレッドを一応クリア
                If m_BgPrint_NhnSeq IsNot Nothing Then
                    ' Dropping the reference does not stop a thread that is still running; the
                    ' earlier print carries on and the field then points at the new thread.
                    m_BgPrint_NhnSeq = Nothing
                End If
                '継承元の中で開放しているのでスレッドをnewする
                m_BgPrint_NhnSeq = New Threading.Thread(AddressOf NhnSeqHakko)
                'スレッド開始
                m_BgPrint_NhnSeq.Start()

            Else
                '納品出荷システムの、納品請求書を印字する
                MDL_DL11_001.PrintJikko_DL11(Me, m_JyuNew.JDATA_NO, 0, False, strMsg)

            End If

        Catch ex As Exception
            Dim st As New StackTrace(New StackFrame(0))
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Thread body started by Sokuden_NhnSeq_NoWait; it prints the invoice with no owner form and
    ''' holds m_OnPrint_NhnSeqLst True for the duration.
    ''' </summary>
    Private Sub NhnSeqHakko()
        Dim strMsg As String = ""

        Try
            m_OnPrint_NhnSeqLst = True

            ' Prints only when m_BgKousin.UriHanDataNo is non-zero; with 0 the method does nothing
            ' except toggle the flag.
            If m_BgKousin.UriHanDataNo <> 0 Then
                '納品出荷システムの、納品請求書を印字する
                MDL_DL11_001.PrintJikko_DL11(Nothing, m_JyuNew.JDATA_NO, 0, False, strMsg)
            End If

        Catch ex As Exception
            Dim st As New StackTrace(New StackFrame(0))
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Cleared in Finally so a failed print still releases the in-progress flag.
            m_OnPrint_NhnSeqLst = False
        End Try
    End Sub

    ''' <summary>
    ''' Sets Visible and Checked on the two quick-print check boxes; PI_check_Init True also clears
    ''' a visible box, while False keeps the user's tick on any box that stays visible.
    ''' </summary>
    Private Sub SetPrintCheck(PI_check_Init As Boolean)
        Dim strMsg As String = ""

        Try
            ' Both boxes are hidden and unchecked when editing is not permitted or the mode is
            ' neither Add_2 nor Edit_2, e.g. in Delete_2 mode.
            If m_GamenKyoka.EditValue = False OrElse
                (m_Mode <> MyMode.Add_2 AndAlso m_Mode <> MyMode.Edit_2) Then 'OrElse 参照モードで新規ボタンのみ有効　D06特別処理　2018/12/23
                ' Unchecking before hiding ensures a hidden box can never trigger printing.
                chkSokudenSyukka.Checked = False
                chkSokudenSyukka.Visible = False
                chkSokudenNhnSeq.Checked = False
                chkSokudenNhnSeq.Visible = False
            Else
                With chkSokudenSyukka
                    .Visible = FK01_Kengen_CanUse(m_nKyokaKbn_SyukkaLst)
                    ' A customer whose NHN_PRN_FL is None never sees this box, whatever the
                    ' permission; otherwise permission alone decides visibility.
                    If g_Toksk.NHN_PRN_FL = genmNhnPrnFl.None Then  'レーバー発行先が指定されていない
                        .Visible = False
                    Else
                        .Visible = FK01_Kengen_CanUse(m_nKyokaKbn_SyukkaLst)
                    End If
                    ' Hidden boxes are always unchecked; visible ones are cleared only on
                    ' initialisation.
                    If .Visible = False Then
                        .Checked = False
                    Else
                        If PI_check_Init = True Then
                            .Checked = False
                        End If
                    End If
                End With 'chkSokudenSyukka
                With chkSokudenNhnSeq
                    ' This box additionally needs the selected close-type item's Tag to match, so
                    ' it disappears when another close type is selected in cboSimeType.
                    .Visible = FK01_Kengen_CanUse(m_nKyokaKbn_NhnSeqLst) AndAlso CInt(cboSimeType.SelectedItem.Tag) = genmSimeType.Tudo  '対象が月末締め H13/07/27 Add
                    ' Same rule as above, driven by the customer's NHNSEQ_PRN_FL; the result from
                    ' the line above is recalculated in the Else branch.
                    If g_Toksk.NHNSEQ_PRN_FL = genmNhnSeqPrnFl.None Then  'レーバー発行先が指定されていない
                        .Visible = False
                    Else
                        .Visible = FK01_Kengen_CanUse(m_nKyokaKbn_NhnSeqLst) AndAlso CInt(cboSimeType.SelectedItem.Tag) = 2
                    End If
                    If .Visible = False Then
                        .Checked = False
                    Else
                        If PI_check_Init = True Then
                            .Checked = False
                        End If
                    End If
                End With 'chkSokudenNhnSeq
            End If

        Catch ex As Exception
            Dim st As New StackTrace(New StackFrame(0))
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds the title menu: the items from FK01_SetTitleMenu first, then previous slip, next slip
    ''' and an "other" menu with five entries, and attaches one shared click handler.
    ''' </summary>
    Private Sub SetMyTitleMenu()
        Dim strMsg As String = ""

        Try
            '親メソッド呼びだし
            FK01_SetTitleMenu(titleMenu)

            'その他
            Dim tsmiDenpyoBefore As New ToolStripMenuItem
            tsmiDenpyoBefore.Text = "前伝票(&J)"
            ' Items appear in the order they are added, so previous and next slip follow the items
            ' added by FK01_SetTitleMenu.
            titleMenu.Items.Add(tsmiDenpyoBefore)

            Dim tsmiDenpyoAfter As New ToolStripMenuItem
            tsmiDenpyoAfter.Text = "後伝票(&K)"
            titleMenu.Items.Add(tsmiDenpyoAfter)

            ' Parent of the five setting entries below; it also gets the click handler, but its
            ' text matches no Case, so clicking it does nothing.
            Dim tsmiSonota As New ToolStripMenuItem
            tsmiSonota.Text = "その他(&O)"
            titleMenu.Items.Add(tsmiSonota)

            Dim tsmiSaikenInfo As New ToolStripMenuItem
            tsmiSaikenInfo.Text = "得意先債権情報を表示(&U)"
            tsmiSonota.DropDownItems.Add(tsmiSaikenInfo)

            Dim tsmiDenSet As New ToolStripMenuItem
            tsmiDenSet.Text = "伝票設定(&D)"
            tsmiSonota.DropDownItems.Add(tsmiDenSet)

            '仮Upd　2019/03/04 START-------------------------------------------
            Dim tsmiBigSize As New ToolStripMenuItem
            tsmiBigSize.Text = "フォントサイズ大(&B)"
            tsmiSonota.DropDownItems.Add(tsmiBigSize)
            Dim tsmiSmallSize As New ToolStripMenuItem
            tsmiSmallSize.Text = "フォントサイズ小(&S)"
            tsmiSonota.DropDownItems.Add(tsmiSmallSize)

            Dim tsmiClearspdWidth As New ToolStripMenuItem
            tsmiClearspdWidth.Text = "明細列幅クリア(&W)"
            tsmiSonota.DropDownItems.Add(tsmiClearspdWidth)
            '仮Upd　2019/03/04 END---------------------------------------------

            'イベント追加
            For i As Integer = 0 To titleMenu.Items.Count - 1 Step 1
                ' Handlers go on top-level items and their direct drop-down children only, one
                ' level deep; running this method a second time would attach the handler again and
                ' each click would then run twice.
                If TypeOf (titleMenu.Items(i)) Is ToolStripMenuItem Then
                    AddHandler DirectCast(titleMenu.Items(i), ToolStripMenuItem).Click, AddressOf TitleMenuItem_Click

                    With DirectCast(titleMenu.Items(i), ToolStripMenuItem)
                        For j As Integer = 0 To .DropDownItems.Count - 1 Step 1
                            AddHandler .DropDownItems(j).Click, AddressOf TitleMenuItem_Click
                        Next
                    End With
                End If
            Next

        Catch ex As Exception
            Dim st As New StackTrace(New StackFrame(0))
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Shared click handler for the title menu; items with a Tag open another program, all others
    ''' are routed by their exact text.
    ''' </summary>
    Private Sub TitleMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim strMsg As String = ""

        Try
            ' DirectCast assumes only ToolStripMenuItem instances are wired here, which
            ' SetMyTitleMenu ensures by its TypeOf check.
            Dim c As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)

            ' Items created in SetMyTitleMenu set no Tag, so they always reach the Select Case
            ' below.
            If c.Tag IsNot Nothing Then

                Me.Cursor = Cursors.WaitCursor
                FK01_OpenPg(CType(c.Tag, String))
                ' Holds the wait cursor for one second on the UI thread before restoring it.
                Threading.Thread.Sleep(1000)
                Me.Cursor = Cursors.Default

            Else

                ' Matching uses the full display text including the access-key marker, so a text
                ' changed in SetMyTitleMenu must be changed here too or the item silently does
                ' nothing.
                Select Case c.Text
                    Case "得意先債権情報を表示(&U)"

                        Me.Cursor = Cursors.WaitCursor
                        Dim Saiken As FK20.typFK20Saiken = Nothing
                        GetSaikenInfo(True, Saiken)
                        Threading.Thread.Sleep(1000)
                        Me.Cursor = Cursors.Default

                    Case "伝票設定(&D)"
                        ' Closes the cell editor and parks the active cell on the delete-check
                        ' column of the current row before the dialog opens.
                        HideEditor(True)
                        spd1.ActiveSheet.SetActiveCell(m_curRow, m_SpdInfo.Fld(fldId.DelChk).Retu)  'データを受け渡しているときにactiveCellをして伝票設定の正しい位置にスクロールさせる

                        Dim frm As New FRM_D06_005
                        '戻り値なき場合何もしない
                        Dim result As DialogResult = frm.ShowDialog()
                        ' Cancel or closing the dialog leaves settings and layout untouched;
                        ' Finally still runs but strMsg is empty.
                        If (result <> DialogResult.OK) Then
                            'OK以外の場合何もしない
                            Exit Sub
                        End If

                        ' Display settings are applied first so the header visibility is final
                        ' before its panel is resized.
                        ChangeFromSettei_Hyoji()

                        ' The header is resized only when it is visible and the form is in Add_2,
                        ' Delete_2 or Edit_2 mode.
                        If grpHd.Visible = True AndAlso
                                (m_Mode = MyMode.Add_2 OrElse m_Mode = MyMode.Delete_2 OrElse m_Mode = MyMode.Edit_2) Then

                            ' strMsg is passed in, so any text it holds after the call is shown by
                            ' Finally.
                            ShrinkHeaderPanel(strMsg)
                        End If

                        ChangeFromSettei_Kinou()

                        '仮Upd　2019/03/04 START-------------------------------------------
                    Case "フォントサイズ大(&B)"
                        ' Grows by one point, e.g. 9 becomes 10; the new size is also saved.
                        ChangeFromSettei_FontSize(Me.Font.Size + 1)
                    Case "フォントサイズ小(&S)"
                        ' Shrinks by one point; reaching zero or less makes the Font constructor
                        ' throw, and the catch in ChangeFromSettei_FontSize reports it.
                        ChangeFromSettei_FontSize(Me.Font.Size - 1)
                        '仮Upd　2019/03/04 END-------------------------------------------
                    Case "明細列幅クリア(&W)"
                        SetspdWidthClear()
                        '前後伝票
                    Case "前伝票(&J)"
                        ' Previous slip passes 0 and next slip passes 1.
                        MoveDenpyo(0)
                    Case "後伝票(&K)"
                        MoveDenpyo(1)
                End Select

            End If

        Catch ex As Exception
            Dim st As New StackTrace(New StackFrame(0))
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Applies each display flag in g_Settei to a fixed group of header controls or spread columns
    ''' by index, saves each flag, then refreshes every record's cell state.
    ''' </summary>
    Private Sub ChangeFromSettei_Hyoji()
        Dim strMsg As String = ""

        Try
            '伝票レイアウト
            With g_Settei
                ' The index decides which controls are affected, so Hyoji_ItemName must stay in
                ' the order the Case numbers expect; indexes above 20 are saved but change nothing
                ' on screen.
                For i As Integer = 0 To .Hyoji_ItemName.Count - 1 Step 1
                    Dim value As Boolean = .Hyoji_ItemValue(i)

                    Dim csInfo As Control = Nothing
                    ' Cases 0 to 9 show or hide header controls and record one of them in csInfo;
                    ' cases 10 to 20 act on the detail spread.
                    Select Case i
                        Case 0 '締日区分
                            '先頭部分のレイアウト調整
                            lblSimeType_Title.Visible = value
                            cboSimeType.Visible = value
                            csInfo = lblSimeType_Title
                        Case 1 '住所
                            '先頭部分のレイアウト調整
                            lblAdr_Title.Visible = value
                            txtPostNo.Visible = value
                            txtAdr1.Visible = value
                            txtAdr2.Visible = value
                            csInfo = lblAdr_Title
                        Case 2 '納品担当
                            '先頭部分のレイアウト調整
                            lblUnsoTanto_Title.Visible = value
                            txtUnsoTanCd.Visible = value
                            lblUnsoTanRm.Visible = value
                            csInfo = lblAdr_Title
                        Case 3 '登録番号
                            '先頭部分のレイアウト調整
                            lblTokskTno_Title.Visible = value
                            txtTokskTno.Visible = value
                            csInfo = lblTokskTno_Title
                        Case 4 '御担当
                            '先頭部分のレイアウト調整
                            lblGotantou_Title.Visible = value
                            lblGotantou_Sama.Visible = value
                            txtGotantouCd.Visible = value
                            txtGotantou.Visible = value
                            lblGotantouTel.Visible = value
                            csInfo = lblGotantou_Title
                        Case 5 '件名
                            '先頭部分のレイアウト調整
                            lblKenmei_Title.Visible = value
                            txtKenmei.Visible = value
                            csInfo = lblKenmei_Title
                        Case 6 '摘要
                            '先頭部分のレイアウト調整
                            lblTekiyou_Title.Visible = value
                            txtTekiCd.Visible = value
                            txtTekiNm.Visible = value
                            csInfo = lblTekiyou_Title
                        Case 7 'メモ
                            '先頭部分のレイアウト調整
                            btnMemo.Visible = value
                            lblMemo.Visible = value
                            csInfo = btnMemo
                        Case 8 '完了日付
                            '先頭部分のレイアウト調整
                            lblSimeYmdFirst.Visible = value
                            pnlSimeYmdFirst.Visible = value
                            csInfo = lblSimeYmdFirst
                        Case 9 'ファイル添付
                            '先頭部分のレイアウト調整
                            lblFilePath_Title.Visible = value
                            btnFileSansyo.Visible = value
                            btnFileClear.Visible = value
                            lblFilePath.Visible = value
                            csInfo = lblFilePath_Title

                        Case 10 '明細項目の表示項目(master_name)
                            Dim fldInfo As SpdComm2.gtypSpdFldInfo = m_SpdInfo.Fld(fldId.HENK_YMD)
                            ' Header cells are hidden by a transparent fore colour instead of
                            ' hiding the column, so the column keeps its width and data.
                            spd1_Main.ColumnHeader.Cells(fldInfo.Dan, fldInfo.Retu).ForeColor = If(value, Color.Black, Color.Transparent)

                        Case 11 '明細項目の表示項目(数量)
                            ' Here the whole column is hidden, unlike the header-colour cases.
                            spd1_Main.Columns(m_SpdInfo.Fld(fldId.HAIT_KBN_NM).Retu).Visible = value

                        Case 12 '明細項目の表示項目(金額)
                            spd1_Main.Columns(m_SpdInfo.Fld(fldId.TUKISU).Retu).Visible = value

                        Case 13 '明細項目の表示項目(摘要と備考)
                            Dim fldInfo As SpdComm2.gtypSpdFldInfo = m_SpdInfo.Fld(fldId.IDLE_VALID_FL_NM)
                            spd1_Main.ColumnHeader.Cells(fldInfo.Dan, fldInfo.Retu).ForeColor = If(value, Color.Black, Color.Transparent)
                        Case 14 '明細項目の表示項目(0/F)
                            Dim fldInfo As SpdComm2.gtypSpdFldInfo = m_SpdInfo.Fld(fldId.HOSYO_NISSU)
                            spd1_Main.ColumnHeader.Cells(fldInfo.Dan, fldInfo.Retu).ForeColor = If(value, Color.Blue, Color.Transparent)

                        Case 15 '明細項目の表示項目(入数,ｹｰｽ)
                            ' Item 15 controls four header cells together, one per field listed
                            ' below.
                            Dim fldInfos As List(Of SpdComm2.gtypSpdFldInfo) = New List(Of SpdComm2.gtypSpdFldInfo)
                            fldInfos.Add(m_SpdInfo.Fld(fldId.GENTANKA)) '入数
                            fldInfos.Add(m_SpdInfo.Fld(fldId.GENKA)) '入数の単位
                            fldInfos.Add(m_SpdInfo.Fld(fldId.KIHON_GENTANKA)) 'ｹｰｽ
                            fldInfos.Add(m_SpdInfo.Fld(fldId.KIHON_GENKA)) 'ｹｰｽの単位
                            For j As Integer = 0 To fldInfos.Count - 1 Step 1
                                spd1_Main.ColumnHeader.Cells(fldInfos(j).Dan, fldInfos(j).Retu).ForeColor = If(value, Color.Black, Color.Transparent)
                            Next
                        Case 16 '明細項目の表示項目(原価)
                            spd1_Main.Columns(m_SpdInfo.Fld(fldId.KIN).Retu).Visible = value

                        Case 17 '明細項目の表示項目(原価粗利益)
                            spd1_Main.Columns(m_SpdInfo.Fld(fldId.KIHON_TANKA).Retu).Visible = value

                        Case 18 '明細項目の表示項目(粗利益率)
                            spd1_Main.Columns(m_SpdInfo.Fld(fldId.KIHON_KIN).Retu).Visible = value

                        Case 19 '明細項目の表示項目(消費税)
                            Dim fldInfo As SpdComm2.gtypSpdFldInfo = m_SpdInfo.Fld(fldId.SIRSK_RM)
                            spd1_Main.ColumnHeader.Cells(fldInfo.Dan, fldInfo.Retu).ForeColor = If(value, Color.Black, Color.Transparent)

                        Case 20 '明細項目の表示項目(商品毎税区分)
                            spd1_Main.Columns(m_SpdInfo.Fld(fldId.CHECK_MK).Retu).Visible = value
                    End Select

                    '先頭のTableLayoutPanel内での伝票レイアウト調整
                    If csInfo IsNot Nothing Then
                        ' Only turns the containing panel on; a False value never hides the
                        ' parent, because other controls may share it.
                        If value = True Then
                            csInfo.Parent.Visible = True
                        End If
                    End If

                    ' Each flag is saved under its item name as "1" or "0".
                    Dim strKeyItem As String = .Hyoji_ItemName(i)
                    ' With per-person settings enabled the values are stored under the current
                    ' operator gstrInpMan, otherwise under the shared owner "9999";
                    ' ReadUnyo_Settei reads with the same rule.
                    If gunyHYOJI_SETTEI_TANTO = genmKyokaKbn.Ari Then
                        FK01_WriteUnyoInfo("D06", gstrInpMan, strKeyItem, If(value = True, "1", "0"), "", True, True, "", "", "", "")
                    Else
                        FK01_WriteUnyoInfo("D06", "9999", strKeyItem, If(value = True, "1", "0"), "", True, True, "", "", "", "")
                    End If
                Next
            End With

            ' Runs after the loop so it overrides any earlier column state: the HOSYO_NISSU column
            ' is shown when item 13 or 14 is on and hidden only when both are off.
            If MDL_Main.g_Settei.Hyoji_ItemValue(13) = True OrElse MDL_Main.g_Settei.Hyoji_ItemValue(14) = True Then
                spd1_Main.Columns(m_SpdInfo.Fld(fldId.HOSYO_NISSU).Retu).Visible = True
            Else
                spd1_Main.Columns(m_SpdInfo.Fld(fldId.HOSYO_NISSU).Retu).Visible = False
            End If

            'Upd 2020/03/31 若干の処理速度向上
            For i = 0 To spd1_Main.RowCount - 1 Step m_SpdInfo.DanSuu
                ' The loop steps by DanSuu because one record spans that many spread rows; with
                ' DanSuu 2 and 6 rows it refreshes rows 0, 2 and 4.
                SpdSetCellState_OneLine(i)
            Next

        Catch ex As Exception
            Dim st As New StackTrace(New StackFrame(0))
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Saves each function flag of g_Settei as "1" or "0"; unlike the display flags, these are
    ''' always stored under the current operator gstrInpMan.
    ''' </summary>
    Private Sub ChangeFromSettei_Kinou()
        Dim strMsg As String = ""

        Try
            '機能選択
            With g_Settei
                For i As Integer = 0 To .Kinou_ItemName.Count - 1 Step 1
                    Dim value As Boolean = .Kinou_ItemValue(i)
                    Dim strKeyItem As String = .Kinou_ItemName(i)
                    FK01_WriteUnyoInfo("D06", gstrInpMan, strKeyItem, If(value = True, "1", "0"), "", True, True, "", "", "", "")
                Next
            End With

        Catch ex As Exception
            Dim st As New StackTrace(New StackFrame(0))
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '仮Upd　2019/03/04 START-------------------------------------------
    Private Sub ChangeFromSettei_FontSize(PI_fontSize As Single)
        ' Applies a new form font size and saves it under the key "FormFontSize", which
        ' ReadUnyo_Settei loads into FromFontSize.
        Dim strMsg As String = ""

        Try
            ' Same editor close and active-cell positioning as the settings path, done before the
            ' layout changes size.
            HideEditor(True)
            spd1.ActiveSheet.SetActiveCell(m_curRow, m_SpdInfo.Fld(fldId.DelChk).Retu)  'データを受け渡しているときにactiveCellをして伝票設定の正しい位置にスクロールさせる

            ' Only the family name is reused; the style of the current font is not carried over.
            Dim tempFont As Font = Me.Font
            Me.Font = New System.Drawing.Font(tempFont.Name, PI_fontSize)
            ' Saves the size actually applied, read back from Me.Font, e.g. "10".
            FK01_WriteUnyoInfo("D06", gstrInpMan, "FormFontSize", CStr(Me.Font.Size), "", True, True, "", "", "", "")
        Catch ex As Exception
            Dim st As New StackTrace(New StackFrame(0))
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Tells the user that saved detail column widths will be reset, stops saving them for this
    ''' session and clears the stored value.
    ''' </summary>
    Private Sub SetspdWidthClear()
        Dim strMsg As String = ""

        Try
            '今後の安定稼働を考えていったん次回起動時からは明細列幅の読み込み保存はしない
            MessageBox.Show("保存されてる明細列幅をクリアして初期値に戻します。" & vbCrLf & "一旦伝票入力画面を終了して開きなおしてください", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Prevents the current widths from being saved again before the screen closes, which
            ' would undo the clearing.
            m_saveSpdWidth = False

            ' Blanks the spdWidth key in the INI section named after this form; the effect appears
            ' when the screen is next opened, as the message says.
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "spdWidth", "")
        Catch ex As Exception
            Dim st As New StackTrace(New StackFrame(0))
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    '仮Upd　2019/03/04 END---------------------------------------------

    Private Sub ReadUnyo_Settei()
        ' Loads saved display and function settings into g_Settei; keys that are missing leave
        ' their current values, and unknown keys are ignored.
        Dim strMsg As String = ""
        ' The same list is passed to both reads below.
        Dim uInfoList As New List(Of gtypUnyoInfo)

        Try
            '伝票レイアウト
            With g_Settei
                '運用情報を一括で読み込み
                If gunyHYOJI_SETTEI_TANTO = genmKyokaKbn.Ari Then
                    ' Uses the same owner rule as ChangeFromSettei_Hyoji, per operator or the
                    ' shared "9999", so the values read are the ones written there.
                    FK01_GetUnyoInfo("D06", gstrInpMan, "", uInfoList, strMsg)
                Else
                    FK01_GetUnyoInfo("D06", "9999", "", uInfoList, strMsg)
                End If

                For i As Integer = 0 To uInfoList.Count - 1 Step 1
                    Dim unKey As String = uInfoList(i).UNYO_KEY
                    ' Only "1" means True; "0", an empty value or anything else reads as False.
                    Dim unValue As Boolean = If(uInfoList(i).UNYO_VAL = "1", True, False)

                    ' The first item name equal to the key receives the value and the search stops
                    ' there.
                    For j As Integer = 0 To .Hyoji_ItemName.Count - 1 Step 1
                        '一度ここで初期化
                        If unKey = .Hyoji_ItemName(j) Then
                            .Hyoji_ItemValue(j) = unValue
                            Exit For
                        End If
                    Next
                Next
            End With '.Hyoji_ItemName

            '基本機能情報の読み込み
            '運用情報を一括で読み込み
            FK01_GetUnyoInfo("D06", gstrInpMan, "", uInfoList, strMsg)

            '読込んだ運用情報を画面に反映
            With g_Settei
                ' Second pass over the values read for the current operator, matching function
                ' items and the font size.
                For i As Integer = 0 To uInfoList.Count - 1 Step 1
                    Dim unKey As String = uInfoList(i).UNYO_KEY
                    Dim unValue As Boolean = If(uInfoList(i).UNYO_VAL = "1", True, False)

                    ' Checked before the function names, so a function item named "FormFontSize"
                    ' would never be set.
                    If unKey = "FormFontSize" Then
                        ' CSng converts the stored text, e.g. "10" becomes 10.0; text that is not
                        ' a number throws and is reported through the catch below.
                        .FromFontSize = CSng(uInfoList(i).UNYO_VAL)
                    Else
                        For j As Integer = 0 To .Kinou_ItemName.Count - 1 Step 1
                            '一度ここで初期化
                            If unKey = .Kinou_ItemName(j) Then
                                .Kinou_ItemValue(j) = unValue
                                Exit For
                            End If
                        Next
                    End If
                Next
            End With '.Kinou_ItemName

        Catch ex As Exception
            Dim st As New StackTrace(New StackFrame(0))
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class
