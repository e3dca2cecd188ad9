' Handles keyboard movement inside the detail grid spd1_Main. It fills the help label lblSetumei
' with guidance for the focused header control or grid field, and switches the screen into
' new-entry or edit/delete modes. FncItiranKeyDown moves the cell editor with
' SpdComm2.SearchNextCell, closing it, moving the active cell and reopening it in that order, and
' it routes Ctrl+I/U/D to the row menu handlers. The key handler shares m_curRow, m_curCol and
' m_SpdInfo with the grid code, and the mode methods share m_Mode, m_Target and m_Saiban. The mode
' methods reset the header fields and the customer and site records, call SubChangeMode, and then
' show the form and set focus.
Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001
#Region "定数宣言"
#End Region

#Region "メンバー変数"

#End Region

#Region "コントロール"
#End Region

#Region "キーダウン"
    ''' <summary>
    ''' Returns e.Handled so the caller knows whether the key was consumed. Enter and the plain
    ''' arrows move the editor only when SearchNextCell returns a cell other than (m_curRow,
    ''' m_curCol). Any Ctrl, Alt or Shift combination on these keys is left unhandled.
    ''' </summary>
    Private Function FncItiranKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean
        ' Holds both error text and any message ChangeMenuEnabled writes; the Finally block shows
        ' a box only when it is non-empty.
        Dim strMsg As String = ""
        Dim intSearchRow As Integer
        Dim intSearchCol As Integer
        Try
            'ドロップダウン中は何もしない
            If CtlDef.GetCustomControlIsDroppedDown(sender) Then Exit Try

            Select Case e.KeyCode
                Case Keys.Enter
                    If e.Control = True Then Exit Select
                    If e.Alt = True Then Exit Select
                    If e.Shift = True Then Exit Select
                    ' The editor's value is committed before the search, so it is stored even when
                    ' no next cell exists and the editor stays put.
                    CellUpdateFromEditor(Nothing)
                    ' Enterは｢確定｣として下に移動、右端なら先頭のセルに移動	
                    SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, _
                                  SpdComm2.SearchDirection.NextEditableNoSkip, intSearchRow, intSearchCol)
                    ' A result equal to the current cell means there is no target, so the key is
                    ' not consumed and the editor keeps it.
                    If intSearchRow <> m_curRow OrElse intSearchCol <> m_curCol Then
                        e.Handled = True
                        ' The editor is hidden before SetActiveCell and reopened at the new cell
                        ' afterwards. Enter passes True as the last ShowEditor argument, where the
                        ' arrow keys pass False.
                        HideEditor(True)
                        spd1_Main.SetActiveCell(intSearchRow, intSearchCol)
                        ShowEditor(intSearchRow, intSearchCol, True, True)
                    End If

                Case Keys.Up
                    If e.Control = True Then Exit Select
                    If e.Alt = True Then Exit Select
                    If e.Shift = True Then Exit Select
                    ' 上方向
                    If m_curRow = 0 Then Exit Select
                    ' The m_curRow = 0 guard means no upward search is made from the top row.
                    SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, _
                                  SpdComm2.SearchDirection.Up, intSearchRow, intSearchCol)
                    If intSearchRow <> m_curRow OrElse intSearchCol <> m_curCol Then
                        e.Handled = True
                        HideEditor(True)
                        spd1_Main.SetActiveCell(intSearchRow, intSearchCol)
                        ShowEditor(intSearchRow, intSearchCol, True, False)
                    End If

                Case Keys.Down
                    If e.Control = True Then Exit Select
                    If e.Alt = True Then Exit Select
                    If e.Shift = True Then Exit Select
                    ' 下方向
                    If m_curRow = spd1_Main.RowCount - 1 Then Exit Select
                    ' The guard above stops the search on the last row (RowCount - 1).
                    SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, _
                                  SpdComm2.SearchDirection.Down, intSearchRow, intSearchCol)
                    If intSearchRow <> m_curRow OrElse intSearchCol <> m_curCol Then
                        e.Handled = True
                        HideEditor(True)
                        spd1_Main.SetActiveCell(intSearchRow, intSearchCol)
                        ShowEditor(intSearchRow, intSearchCol, True, False)
                    End If

                Case Keys.Left
                    If e.Control = True Then Exit Select
                    If e.Alt = True Then Exit Select
                    If e.Shift = True Then Exit Select
                    ' 左方向
                    If m_curCol = 0 Then Exit Select

                    'テキストの途中なら何もしない
                    If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                        With DirectCast(sender, GrapeCity.Win.Editors.GcTextBox)
                            ' Leaving the cell to the left needs a read-only editor, or a caret at
                            ' position 0 with no selection. Otherwise the key moves the caret. For
                            ' example, text "ABC" with the caret at 2 exits here and the textbox
                            ' handles Left.
                            If Not .ReadOnly AndAlso Not (.SelectionStart = 0 And .SelectionLength = 0) Then Exit Select
                        End With
                    ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                        With DirectCast(sender, GrapeCity.Win.Editors.GcNumber)
                            ' Same caret rule for numeric editors, using their text selection.
                            If Not .ReadOnly AndAlso Not (.SelectionStart = 0 And .SelectionLength = 0) Then Exit Select
                        End With
                    End If
                    ' The left boundary is column 0, while the right boundary uses
                    ' m_SpdInfo.ColCnt_Dsp, the displayed column count.
                    SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, _
                                 SpdComm2.SearchDirection.Left, intSearchRow, intSearchCol)
                    If intSearchRow <> m_curRow OrElse intSearchCol <> m_curCol Then
                        e.Handled = True
                        HideEditor(True)
                        spd1_Main.SetActiveCell(intSearchRow, intSearchCol)
                        ShowEditor(intSearchRow, intSearchCol, True, False)
                    End If

                Case Keys.Right
                    If e.Control = True Then Exit Select
                    If e.Alt = True Then Exit Select
                    If e.Shift = True Then Exit Select
                    ' 右方向
                    If m_curCol = m_SpdInfo.ColCnt_Dsp - 1 Then Exit Select
                    'テキストの途中なら何もしない
                    If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                        With DirectCast(sender, GrapeCity.Win.Editors.GcTextBox)
                            ' Right only leaves the cell when the caret is at the end of the text.
                            ' For "ABC", that is SelectionStart = 3 with SelectionLength = 0;
                            ' otherwise the caret moves inside the text.
                            If Not .ReadOnly AndAlso Not (.SelectionStart = .Text.Length And .SelectionLength = 0) Then Exit Select
                        End With
                    ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                        With DirectCast(sender, GrapeCity.Win.Editors.GcNumber)
                            If Not .ReadOnly AndAlso Not (.SelectionStart = .Text.Length And .SelectionLength = 0) Then Exit Select
                        End With
                    End If
                    ' Reached only when not at the last displayed column and the caret rule
                    ' allowed leaving the cell.
                    SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, _
                                   SpdComm2.SearchDirection.Right, intSearchRow, intSearchCol)
                    If intSearchRow <> m_curRow OrElse intSearchCol <> m_curCol Then
                        e.Handled = True
                        HideEditor(True)
                        spd1_Main.SetActiveCell(intSearchRow, intSearchCol)
                        ShowEditor(intSearchRow, intSearchCol, True, False)
                    End If

                Case Keys.I
                    ' 行挿入
                    If e.Control = False Then Exit Select
                    If e.Alt = True Then Exit Select
                    If e.Shift = True Then Exit Select
                    e.Handled = True
                    ' ChangeMenuEnabled refreshes menu enablement for the current row. A nonzero
                    ' result stops here, and any text it puts in strMsg is shown by Finally.
                    If ChangeMenuEnabled(m_curRow, strMsg) <> 0 Then Exit Select
                    ' The menu handler is called directly with Nothing as event args, and only
                    ' when the item is enabled after the refresh.
                    If mnuRowIns.Enabled Then mnuRowIns_Click(mnuRowIns, Nothing)

                Case Keys.U
                    ' 上へコピー
                    If e.Control = False Then Exit Select
                    If e.Alt = True Then Exit Select
                    If e.Shift = True Then Exit Select
                    e.Handled = True
                    ' Ctrl+U follows the same sequence as Ctrl+I: mark the key handled, refresh
                    ' enablement, then call the copy-up handler only if its menu item is enabled.
                    If ChangeMenuEnabled(m_curRow, strMsg) <> 0 Then Exit Select
                    If mnuRowUp.Enabled Then mnuRowUp_Click(mnuRowUp, Nothing)

                Case Keys.D
                    ' 下へコピー
                    If e.Control = False Then Exit Select
                    If e.Alt = True Then Exit Select
                    If e.Shift = True Then Exit Select
                    e.Handled = True
                    ' Ctrl+D follows the same check sequence, for the copy-down menu item.
                    If ChangeMenuEnabled(m_curRow, strMsg) <> 0 Then Exit Select
                    If mnuRowDown.Enabled Then mnuRowDown_Click(mnuRowUp, Nothing)

                Case Else

            End Select
        Catch ex As Exception
            ' Frame 0 is this method, so the message ends with the form's type name and
            ' "FncItiranKeyDown".
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & _
                                                     vbCrLf & st.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        ' Reached after an exception too, returning whatever Handled was set to before the
        ' failure.
        Return e.Handled
    End Function
#End Region

#Region "フォーカスの取得　設定メッセージ"
    '----------------------------------------------
    '機能:設定するメッセージ
    '引数:PI_CtrlName As String - (mod I)コントロール名
    '                                     
    '戻値:(mod O)メッセージを設定する
    '----------------------------------------------
    Private Sub ShowSetumei(ByVal PI_CtrlName As String, _
                          Optional ByVal PI_Row As Integer = -1, _
                          Optional ByVal PI_Col As Integer = -1)
        ' GetSpdFldIdx fills both values, but only the field id intItemNo is used to pick text.
        Dim intItemNo As Integer
        Dim intNO As Integer

        ' Cleared first, so any control or field without a matching case leaves the label blank.
        lblSetumei.Text = ""

        ' Matching is by control Name. Any name not listed falls to the grid branch, which locates
        ' the field from PI_Row and PI_Col (both -1 when not passed).
        Select Case PI_CtrlName

            Case txtMitNo.Name
                lblSetumei.Text = "【見積No】新規時は自動採番されます。修正・削除時は対象の見積Noを入力します"

            Case txtTokskCd.Name
                '2018.11.15 START 得意先が入力可能である旨を追記
                lblSetumei.Text = "【得意先】新規時のみ必須項目です。伝票登録後の変更はできません。F3=得意先登録"
                '2018.11.15 END

            Case txtTokskNm1.Name, txtTokskNm2.Name
                lblSetumei.Text = "【得意先名１～２】得意先コード入力時にマスタの内容で自動設定されます。伝票削除時以外は訂正入力も可能です"

            Case cboTaxProcFl.Name
                lblSetumei.Text = "【税処理区分】新規時のみ選択可能です"

            Case txtDenYmd.Name
                lblSetumei.Text = "【見積日】必須項目です"

            Case pnlMitState.Name
                lblSetumei.Text = "【状況】見積のみ受注リレーできます。仮見積は同一案件を複数見積した場合などにも利用できます。失注は見積書を発行できません"

            Case txtJyuKakudo.Name
                lblSetumei.Text = "【受注確度】任意項目です"

            Case txtTanCd.Name
                lblSetumei.Text = "【担当者】新規時は運用設定により得意先の担当者か、ログオン担当者の何れかが初期設定されます。必須項目です"

            Case txtNounyuKigenCd.Name, txtNounyuKigenNm.Name
                lblSetumei.Text = "【納入期限】見積摘要マスタからの参照入力、手入力のどちらでも入力できます"

            Case txtTorihikiCd.Name, txtTorihikiNm.Name
                lblSetumei.Text = "【取引方法】見積摘要マスタからの参照入力、手入力のどちらでも入力できます"

            Case txtYukoKigenCd.Name, txtYukoKigenNm.Name
                lblSetumei.Text = "【有効期限】見積摘要マスタからの参照入力、手入力のどちらでも入力できます"

            Case txtGenbaCd.Name
                lblSetumei.Text = "【現場コード】登録済みの現場コードを入力します。現場コード入力無し、現場名を入力ありの場合、伝票登録時に現場マスタに自動登録もできます。F3=現場登録"

            Case txtGenbaNm1.Name, txtGenbaNm2.Name
                lblSetumei.Text = "【現場名１～２】現場コード入力時にマスタの内容で自動設定されます。伝票削除時以外は訂正入力も可能です"

            Case txtPostNo.Name, txtAdr1.Name, txtAdr2.Name, txtTelNo.Name
                lblSetumei.Text = "【現場〒、住所、TEL】マスタの内容で自動設定されます。訂正入力も可能です"

            Case txtStartYmd.Name
                lblSetumei.Text = "【開始日】必須項目です。貸出開始日になります。販売品を出荷した場合は売上日に設定されます"

            Case txtGotantou.Name
                lblSetumei.Text = "【先方担当者名】先方(得意先)の担当者の名前を入力します。得意先マスタの担当者が初期表示されます。（現場指定時は現場の担当者）"

            Case txtHaitYmd.Name
                lblSetumei.Text = "【配達日】販売品の売上日に設定されます。開始日以前の日付のみ入力可能です"

            Case txtHaitTime.Name
                lblSetumei.Text = "【配達時刻】任意項目です"

            Case txtKenmei.Name
                lblSetumei.Text = "【件名】入力しておくことで伝票検索時の条件にして絞り込むことができます"

            Case txtTokskTno.Name
                lblSetumei.Text = "【先方注文No】先方(得意先)側で管理している注文番号を入力します"

            Case txtTekiCd.Name
                '2018.11.15 ADD Strat
                lblSetumei.Text = "【摘要コード】事前に摘要マスタで登録しておいたコードを入力することで摘要文の入力の手間を省きます"
                '2018.11.15 ADD End

            Case txtTekiNm.Name
                lblSetumei.Text = "【摘要名】摘要コード入力時にマスタの内容で自動設定されます"

            Case btnMemo.Name
                lblSetumei.Text = "【メモ】メモ入力用の小画面が表示されます"

            Case txtZeiSum.Name
                lblSetumei.Text = "【外税計】外税額合計を表示します。請求時一括税の場合は表示されません"

            Case chkSokuden_Mit.Name
                lblSetumei.Text = "【即時発行チェック】チェックONで伝票登録後に各種帳票の即時発行を行います"

            Case btnF5.Name
                lblSetumei.Text = "【更新】伝票の新規登録 / 伝票の修正更新 / 伝票の削除 を行います。最終的にこのボタンを押さない限り、システムには反映されません"

            Case btnF6.Name
                lblSetumei.Text = "【取消】入力/変更内容を破棄して伝票指定に戻ります"

            Case btnF7.Name
                lblSetumei.Text = "【新規】新たな伝票を入力するためのモードに移行します"

            Case btnF8.Name
                lblSetumei.Text = "【修正】既存の伝票を修正するためのモードに移行します"

            Case btnF9.Name
                lblSetumei.Text = "【削除】既存の伝票を削除するためのモードに移行します"

            Case btnF10.Name
                lblSetumei.Text = "【伝票複写】この伝票をコピーして新規伝票の入力作業を行います"

            Case btnF11.Name
                lblSetumei.Text = "【明細拡大】基本情報を小さくして明細情報を広げます"

            Case btnF12.Name
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"

            Case Else

                'スプレッド
                SpdComm2.GetSpdFldIdx(m_SpdInfo, PI_Row, PI_Col, intItemNo, intNO)
                ' The first Select picks the text for the grid field; the second Select below may
                ' blank it again.
                Select Case intItemNo
                    Case fldId.DelChk
                        lblSetumei.Text = "【行削除】この行を削除する場合はチェックをつけて下さい"

                    Case fldId.LOSS_FL
                        lblSetumei.Text = "【失注】この行を失注扱いにする場合はチェックをつけて下さい"

                    '2018.10.30 START 伝票区分の説明文変更
                    Case fldId.DENKU_RM
                        lblSetumei.Text = "【伝区】リストから選択して下さい"
                    '2018.10.30 End

                    Case fldId.JYU_SUMI_FL
                        lblSetumei.Text = "【受注済】受注リレーされると自動的にONになります"

                    '2018.11.15 START 設定によって項目名を変更
                    Case fldId.HIN_CD
                        lblSetumei.Text = "【商品コード】摘要以外の伝区で必須入力です。入力することで他の項目を入力できるようになります"
                    '2018.11.15 END

                    Case fldId.HIN_NM1
                        lblSetumei.Text = "【品名】商品コード入力時にマスタの品名が自動設定されます"

                    Case fldId.KIKAKU
                        ' The title comes from FK01.gstrKIKAKU_TITLE, so the help text follows the
                        ' configured item name.
                        lblSetumei.Text = "【" & FK01.gstrKIKAKU_TITLE & "】単品管理する商品のみ入力できます。単品管理する商品の場合、出荷時は指定必須です"

                    Case fldId.SOUKO_RM
                        ' When the warehouse-use setting is not Ari, no text is set and the label
                        ' stays blank from the earlier clear.
                        If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                            lblSetumei.Text = "【倉庫】商品コード入力時に担当者の所属する事業所の倉庫が自動設定されます。F3=貸出機材確認表(単品管理する商品)/商品予定表(単品管理しない商品)、F4(space)=倉庫参照画面"
                        End If

                    Case fldId.SUR
                        lblSetumei.Text = "【見積数量】入力すると原価および金額が自動的に再計算されます"

                    Case fldId.TANI_NM
                        lblSetumei.Text = "【単位】商品コード入力時にマスタの単位が自動設定されます"

                    Case fldId.HIN_SYU_RM
                        lblSetumei.Text = "【商品種別】商品コード入力時にマスタの商品種別が自動設定されます"

                    Case fldId.HENK_YMD
                        lblSetumei.Text = "【返却予定日】貸出期間の返却予定日です"

                    '2018.10.30 START 配送区分名への条件分岐削除、説明文変更
                    Case fldId.HAIT_KBN_NM
                        lblSetumei.Text = "【配達区分】リストから選択して下さい"
                    '2018.10.30 End

                    Case fldId.TUKISU
                        lblSetumei.Text = "【月数】貸出期間の月数が自動表示されます"

                    Case fldId.NISSU
                        lblSetumei.Text = "【日数】貸出期間の日数が自動表示されます"

                    Case fldId.HOSYO_NISSU
                        '2018.11.15 START 設定によって項目名を変更
                        If FK01.gunyHOSYO_TOUROKUSAKI = FKDef.genmHOSYO_TOUROKUSAKI.Toksk Then
                            ' The text depends on where guarantee days are registered. The Toksk
                            ' setting mentions the customer master default and the bulk change of
                            ' following rows; the other setting mentions the product master
                            ' default.
                            lblSetumei.Text = "【保証日数】保証日数を設定します。月極日割は0～27または30（30の場合は30日ではなく１ヶ月分を請求）、日極は0～99の範囲を指定できます。" & _
                                 "新規入力時の初期値は得意先マスタの保証日数が表示されます。" & ControlChars.NewLine & "            " & _
                                 "変更すると、当該行以下の行の保証日数も一括で変更することができます。"
                        Else
                            lblSetumei.Text = "【保証日数】保証日数を設定します。月極日割は0～27（30の場合は30日ではなく１ヶ月分を請求）、日極は0～99の範囲を指定できます。" & _
                                  "新規入力時の初期値は商品マスタの保証日数が表示されます。"

                        End If
                    Case fldId.GENTANKA
                        lblSetumei.Text = "【見積原単価】商品コード入力時にマスタの原価計算法に応じて自動設定されます"

                    Case fldId.GENKA
                        lblSetumei.Text = "【見積原価】自動的に計算されますので基本的には入力不要です"

                    Case fldId.TANKA
                        lblSetumei.Text = "【見積単価】商品コード入力時に運用設定や得意先の単価種類などに応じて自動設定されます。F3=売上単価履歴画面、F4(space)=売上単価計算画面"

                    Case fldId.KIN
                        lblSetumei.Text = "【見積金額】自動的に計算されますので基本的には入力不要です"

                    Case fldId.KIHON_GENTANKA, fldId.KIHON_GENKA, fldId.KIHON_TANKA, fldId.KIHON_KIN
                        lblSetumei.Text = "【基本料原単価～基本料金額】基本料に関する各種金額を入力します"

                    Case fldId.SIRSK_RM
                        lblSetumei.Text = "【仕入先】この明細の商品の仕入先ｺｰﾄﾞを入力します（カーソルが離れると仕入先略名が表示されます）"

                    Case fldId.BIKOU
                        lblSetumei.Text = "【備考】この明細に関するコメント等を入力します"

                    Case fldId.CHECK_MK
                        lblSetumei.Text = "【チェックマーク】付箋代わりとして利用します"

                    Case fldId.KAZEI_RM
                        lblSetumei.Text = "【課税区分】商品コード入力時にマスタの売上用課税区分が自動設定されます"

                        '010 2018.08.02 追加ここから
                        'スプレッド項目の添付文書の自動変更

                End Select

                ' A second pass blanks the help for columns whose display setting is off, so
                ' hidden columns show no guidance. The price and amount group has an empty case
                ' and keeps its text.
                Select Case intItemNo
                    Case fldId.HENK_YMD
                        ' IIf evaluates both branches and returns Object. When
                        ' Hyoji_ItemValue(HD_HEN_YOTEI_YMD) is False, the return-date help becomes
                        ' "".
                        lblSetumei.Text = IIf(g_Settei.Hyoji_ItemValue(d_Hyoji.HD_HEN_YOTEI_YMD) = True, lblSetumei.Text, "")

                    Case fldId.GENTANKA, fldId.GENKA, fldId.KIHON_GENTANKA, fldId.KIHON_GENKA
                        '基本料関連の項目を表示切り替え
                        lblSetumei.Text = IIf(g_Settei.Hyoji_ItemValue(d_Hyoji.HD_KIHON_TANKA) = True, lblSetumei.Text, "")

                    Case fldId.SIRSK_RM
                        ' The supplier help is shown only when the HD_SIIRE_SAKI display setting
                        ' is on.
                        lblSetumei.Text = IIf(g_Settei.Hyoji_ItemValue(d_Hyoji.HD_SIIRE_SAKI) = True, lblSetumei.Text, "")

                    Case fldId.TANKA, fldId.KIN, fldId.KIHON_TANKA, fldId.KIHON_KIN

                End Select
        End Select

    End Sub
#End Region

#Region "サブモードの切り替え　新規登録時"
    '----------------------------------------------
    '機能:新規登録モードに画面を変更する
    '引数:なし
    '戻値:なし
    '----------------------------------------------
    Private Sub SubModeAdd_1()
        ' Filled by FK01_GetSaiban on failure or by the Catch block; it is shown once in Finally.
        Dim strMsg As String = ""
        Dim strSaiban As String = ""
        ' The control to focus after the mode switch. It stays Nothing if numbering fails, so
        ' Finally falls back to the next control.
        Dim Ctl As Control = Nothing

        Try
            With m_Saiban

                ' Fills the numbering fields of m_Saiban for the default slip date. On a nonzero
                ' result, Exit Sub still runs Finally: the form is shown, focus falls back, strMsg
                ' is displayed, and the mode is not changed.
                If FK01.FK01_GetSaiban(False, "C", m_KjnDate.DefaultDenYmd, _
                                       .SAIBANHOU, .DATA_NO, .DEN_NO, strMsg, .MIN_NO, .MAX_NO) <> 0 Then
                    Exit Sub
                End If

                ' With the Nyuryoku numbering method the number box starts empty and gets focus.
                ' Otherwise the number DEN_NO from FK01_GetSaiban is pre-filled and focus goes to
                ' the customer code.
                If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                    strSaiban = ""
                    Ctl = txtMitNo
                Else
                    strSaiban = m_Saiban.DEN_NO
                    Ctl = txtTokskCd
                End If

            End With

            ' The target slip is reset before the header fields are filled for a new entry.
            m_Target.Initialize()

            With txtMitNo
                .Text = strSaiban
                ' Modified is reset after assigning Text, so the assigned number is not flagged as
                ' a user edit.
                .Modified = False
            End With

            '2018.10.30 START VISIBLE追加
            'リレーファイル区分ラベルを非表示にする
            lblJyuRelayFl.Visible = False
            '2018.10.30 END


            '得意先コード
            With txtTokskCd
                ' The customer code is cleared with its Modified flag reset, in the same way as
                ' the number box.
                .Text = ""
                .Modified = False
            End With

            txtTokskNm1.Text = ""
            txtTokskNm2.Text = ""

            ' The three record holders are reset together with the cleared customer fields, so no
            ' earlier customer or site data carries into the new slip.
            m_Seqsk.Initialize(False)
            m_Toksk.Initialize(False)
            m_GenbaRec.Initialize()

            '課税タブを初期表示
            SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)

            ' The mode is changed last, after every field and record reset above.
            SubChangeMode(MyMode.Add_1)

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & _
                                                     vbCrLf & st.GetMethod.Name
        Finally
            ' The nested Try keeps a failure in Show or Focus from suppressing the error message
            ' below.
            Try
                'フォームを表示
                Me.Show()

                ' Ctl may have been disabled by SubChangeMode; in that case focus moves to the
                ' next control within pnlKey.
                If Ctl IsNot Nothing AndAlso Ctl.Enabled Then
                    Ctl.Focus()
                Else
                    'フォーカスを次のコントロールへ移動する
                    Com09.SetFocusToNextControl(Me, pnlKey, True, True, True)
                End If
                ' The control reference is released once focus has been set.
                Ctl = Nothing
            Catch ex As Exception
            End Try

            ' Shows the numbering message or the exception text collected above; nothing is shown
            ' when both are empty.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "伝票が存在している時の処理(モード変更　修正、削除ボタンより)"
    '----------------------------------------------
    '機能:伝票が存在している時の処理　修正、削除モードに画面を変更する
    '　　　基本的に、上部の入力に関する部分を全てクリアしてスタート
    '引数:PI_Mode As MyMode - (mod I)変更するモード
    '戻値:なし
    '----------------------------------------------
    Private Sub SubModeEdit_1(ByVal PI_Mode As MyMode)
        ' Set only by the Catch block here; shown once in Finally.
        Dim strMsg As String = ""
        ' Always txtMitNo once the reset block has run, because the slip number is entered first
        ' in edit and delete modes.
        Dim Ctl As Control = Nothing

        Try
            ' The header is reset only when coming from a mode other than Edit_1 or Delete_1.
            ' Switching between edit and delete keeps the entered slip number and customer.
            If m_Mode <> MyMode.Edit_1 AndAlso m_Mode <> MyMode.Delete_1 Then
                ' Same reset sequence as the new-entry path, except that the number box is always
                ' left empty here.
                m_Target.Initialize()

                With txtMitNo
                    .Text = ""
                    .Modified = False
                End With

                '2018.10.30 START VISIBLE追加
                'リレーファイル区分ラベルを非表示にする
                lblJyuRelayFl.Visible = False
                '2018.10.30 END

                '得意先コード
                With txtTokskCd
                    .Text = ""
                    .Modified = False
                End With

                txtTokskNm1.Text = ""
                txtTokskNm2.Text = ""

                m_Seqsk.Initialize(False)
                m_Toksk.Initialize(False)
                m_GenbaRec.Initialize()

                '課税タブを初期表示
                SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)

            End If

            'フォーカスを次のコントロールへ移動する
            Ctl = txtMitNo

            ' The requested mode is applied after any reset. If it throws, Finally still shows the
            ' form and the message.
            SubChangeMode(PI_Mode)

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & _
                                                     vbCrLf & st.GetMethod.Name
        Finally
            Try
                Me.Show()

                ' If SubChangeMode left the number box disabled, focus falls back to the next
                ' control in pnlKey.
                If Ctl IsNot Nothing AndAlso Ctl.Enabled Then
                    Ctl.Focus()
                Else
                    'フォーカスを次のコントロールへ移動する
                    Com09.SetFocusToNextControl(Me, pnlKey, True, True, True)
                End If
                Ctl = Nothing
            Catch ex As Exception
            End Try
            ' Only the exception text reaches this message box.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

End Class
