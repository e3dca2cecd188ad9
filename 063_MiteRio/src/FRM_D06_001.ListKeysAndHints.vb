' Handles keyboard navigation and shortcut keys for the form's detail grid spd1_Main, shows a
' context hint in lblSetumei for the focused control or grid cell, and resets the header inputs
' when the form switches to new-entry mode. Arrow and Enter keys ask SearchNextCell for a target
' from m_SpdInfo and the current position m_curRow/m_curCol. When a move is found, each key closes
' the current editor, moves the active cell and reopens an editor, in that order. Ctrl+I/U/D
' refresh menu state through ChangeMenuEnabled and then call the row menu handlers. Each routine
' collects error text in strErrMsg and shows it once from its Finally block in a message box
' titled C_GAMEN_NAME.
Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win
Imports GrapeCity.Win.Misc
Imports VBReport
Imports VBReport.Viewer
Imports GrapeCity.Win.Buttons
Imports FarPoint.Win.Spread.Model

Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

#Region "定数定義"

#End Region

#Region "キー処理"
    ''' <summary>
    ''' [入力]画面 より Enter Key DOWN
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean
        ' Returns e.Handled, so the caller learns whether the key was consumed. It keeps whatever
        ' value came in unless a navigation branch actually moved the cell or a Ctrl shortcut
        ' matched. strErrMsg is filled only by ChangeMenuEnabled or the Catch block, so the
        ' Finally message box appears only in those cases.
        Dim strErrMsg As String = ""
        ' targetRow/targetCol receive SearchNextCell's result. Each branch compares them with
        ' m_curRow/m_curCol to decide whether a move exists.
        Dim targetRow As Integer
        Dim targetCol As Integer

        Try

            ' While the editor's drop-down list is open, the keys belong to the list. Nothing here
            ' runs, and e.Handled is returned unchanged.
            If GetCustomControlIsDroppedDown(sender) = True Then Exit Try

            Select Case e.KeyCode

                '------------------------------------------------------------------
                '   ENTER
                '------------------------------------------------------------------
                Case Keys.Enter
                    ' Only plain Enter navigates. With Ctrl, Alt or Shift held, the key falls
                    ' through untouched.
                    If e.Control = False AndAlso _
                            e.Alt = False AndAlso _
                            e.Shift = False Then

                        '最終セルの値の変更を取り込む（カラム移動の場合は移動後の編集モードをコントロールフォーカスとする為、ここでの取込みは必要）
                        CellUpdateFromEditor(Nothing)

                        ' NextEditableNoSkip asks for the next editable cell after the current
                        ' one. When SearchNextCell returns the current cell, no move happens.
                        SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.NextEditableNoSkip, targetRow, targetCol)

                        ' A same-cell result means no move, so e.Handled is left as it came in and
                        ' the grid or editor can still process Enter.
                        If targetRow <> m_curRow OrElse _
                                targetCol <> m_curCol Then

                            ' Tells the caller the key was consumed before the editor is closed
                            ' and the active cell moves.
                            e.Handled = True

                            '最後のセルの編集状態を解除する
                            HideEditor(True)

                            'カーソル移動先を表示
                            spd1_Main.SetActiveCell(targetRow, targetCol)

                            'カーソル移動先の編集モードとする
                            ShowEditor(targetRow, targetCol, True, True)

                        End If

                    End If

                    '------------------------------------------------------------------
                    '   カーソル上
                    '------------------------------------------------------------------
                Case Keys.Up
                    ' Follows the same close-move-reopen sequence as Enter, but passes False as
                    ' the last ShowEditor argument where Enter passes True. No
                    ' CellUpdateFromEditor call precedes the search here.
                    If e.Control = False AndAlso _
                            e.Alt = False AndAlso _
                            e.Shift = False Then

                        ' Row 0 has no row above, so the search is skipped and Up is left to the
                        ' control.
                        If m_curRow = 0 Then Exit Try

                        ' SearchDirection.Up lets SearchNextCell choose the target above. If that
                        ' search stays on the current cell, the branch below does nothing.
                        SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.Up, targetRow, targetCol)

                        ' A target equal to the current cell leaves e.Handled unchanged, so the
                        ' key passes on.
                        If targetRow <> m_curRow OrElse _
                                targetCol <> m_curCol Then

                            e.Handled = True

                            '最後のセルの編集状態を解除する
                            HideEditor(True)

                            'カーソル移動先を表示
                            spd1_Main.SetActiveCell(targetRow, targetCol)

                            'カーソル移動先の編集モードとする
                            ShowEditor(targetRow, targetCol, True, False)

                        End If

                    End If

                    '------------------------------------------------------------------
                    '   カーソル下
                    '------------------------------------------------------------------
                Case Keys.Down
                    ' Only plain Down navigates; modified combinations are left to the control.
                    If e.Control = False AndAlso _
                            e.Alt = False AndAlso _
                            e.Shift = False Then

                        ' On the last row (RowCount - 1) there is no row below. With 5 rows, Down
                        ' from row 4 stops here.
                        If m_curRow = spd1_Main.RowCount - 1 Then Exit Try

                        ' SearchDirection.Down picks the target below; the same unchanged-position
                        ' check follows.
                        SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.Down, targetRow, targetCol)

                        If targetRow <> m_curRow OrElse _
                                targetCol <> m_curCol Then

                            ' The handled flag is set only when the cell really changes.
                            e.Handled = True

                            '最後のセルの編集状態を解除する
                            HideEditor(True)

                            'カーソル移動先を表示
                            spd1_Main.SetActiveCell(targetRow, targetCol)

                            'カーソル移動先の編集モードとする
                            ShowEditor(targetRow, targetCol, True, False)

                        End If

                    End If

                    '------------------------------------------------------------------
                    '   カーソル左
                    '------------------------------------------------------------------
                Case Keys.Left
                    '先頭以外の列の場合
                    If e.Control = False AndAlso _
                            e.Alt = False AndAlso _
                            e.Shift = False Then
                        ' Column 0 cannot move further left, so Left stays with the editor.
                        If m_curCol = 0 Then Exit Try

                        With sender
                            ' Select Case True runs the first Case whose type test matches the
                            ' sending editor. Editors of any other type skip the caret check and
                            ' always navigate.
                            Select Case True
                                Case TypeOf (sender) Is GcTextBox
                                    ' A text editor keeps Left for its own caret unless it is
                                    ' read-only or the caret sits at position 0 with nothing
                                    ' selected. For example, with the caret at 2 in "ABC" the
                                    ' caret moves inside the text; at 0 the cell is left.
                                    With CType(sender, GcTextBox)
                                        'セル内カーソルが先頭の場合のみ次へ移動
                                        If .ReadOnly = True OrElse _
                                                (.SelectionStart = 0 And .SelectionLength = 0) Then

                                            'ここでは何もしない単にelseifへの対応
                                        Else
                                            ' Exit Try jumps to Finally with e.Handled unchanged,
                                            ' so the editor moves its caret instead of the grid
                                            ' moving.
                                            Exit Try
                                        End If
                                    End With

                                Case TypeOf (sender) Is GcNumber
                                    ' Number editors follow the same start-of-text rule as text
                                    ' editors.
                                    With CType(sender, GcNumber)
                                        'セル内カーソルが先頭の場合のみ次へ移動
                                        If .ReadOnly = True OrElse _
                                                (.SelectionStart = 0 And .SelectionLength = 0) Then

                                            'ここでは何もしない単にelseifへの対応
                                        Else
                                            Exit Try
                                        End If
                                    End With

                            End Select

                        End With

                        ' Reached only when the editor allows leaving the cell at its left edge,
                        ' or the sender is another type.
                        SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.Left, targetRow, targetCol)

                        If targetRow <> m_curRow OrElse _
                                targetCol <> m_curCol Then

                            ' Handled only when the search produced a different cell.
                            e.Handled = True

                            '最後のセルの編集状態を解除する
                            HideEditor(True)

                            'カーソル移動先を表示
                            spd1_Main.SetActiveCell(targetRow, targetCol)

                            'カーソル移動先の編集モードとする
                            ShowEditor(targetRow, targetCol, True, False)

                        End If

                    End If

                    '------------------------------------------------------------------
                    '   カーソル右
                    '------------------------------------------------------------------
                Case Keys.Right
                    ' Only plain Right navigates.
                    If e.Control = False AndAlso _
                            e.Alt = False AndAlso _
                            e.Shift = False Then
                        ' The right limit comes from m_SpdInfo.ColCnt_Dsp, not the grid's own
                        ' column count. With ColCnt_Dsp = 10, Right from column 9 stops here.
                        If m_curCol = m_SpdInfo.ColCnt_Dsp - 1 Then Exit Try

                        With sender

                            Select Case True
                                Case TypeOf (sender) Is GcTextBox
                                    ' Right leaves the cell only when the editor is read-only or
                                    ' the caret is after the last character with no selection. For
                                    ' "ABC" that is SelectionStart = 3 and SelectionLength = 0.
                                    With CType(sender, GcTextBox)
                                        'セル内カーソルが終端(全選択)の場合のみ次へ移動
                                        If .ReadOnly = True OrElse _
                                                (.SelectionStart = .Text.Length And .SelectionLength = 0) Then

                                            'ここでは何もしない単にelseifへの対応
                                        Else
                                            ' Caret not at the end: the editor keeps the key for
                                            ' in-text movement.
                                            Exit Try
                                        End If
                                    End With

                                Case TypeOf (sender) Is GcNumber
                                    ' Number editors use the same end-of-text test against
                                    ' .Text.Length.
                                    With CType(sender, GcNumber)
                                        'セル内カーソルが終端(全選択)の場合のみ次へ移動
                                        If .ReadOnly = True OrElse _
                                                (.SelectionStart = .Text.Length And .SelectionLength = 0) Then

                                            'ここでは何もしない単にelseifへの対応
                                        Else
                                            Exit Try
                                        End If
                                    End With

                            End Select

                        End With

                        ' Reached only when the editor allows leaving the cell at its right edge.
                        SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.Right, targetRow, targetCol)

                        If targetRow <> m_curRow OrElse _
                                targetCol <> m_curCol Then

                            ' Handled only when the cell changes, as in the other directions.
                            e.Handled = True

                            '最後のセルの編集状態を解除する
                            HideEditor(True)

                            'カーソル移動先を表示
                            spd1_Main.SetActiveCell(targetRow, targetCol)

                            'カーソル移動先の編集モードとする
                            ShowEditor(targetRow, targetCol, True, False)

                        End If

                    End If

                    '------------------------------------------------------------------
                    '   CTRL+I
                    '------------------------------------------------------------------
                Case Keys.I

                    If e.Control = True And _
                            e.Alt = False And _
                            e.Shift = False Then
                        e.Handled = True

                        ' ChangeMenuEnabled recomputes the menu items' Enabled state for m_curRow.
                        ' A nonzero return stops here, and any text it put in strErrMsg is shown
                        ' in Finally.
                        If ChangeMenuEnabled(m_curRow, strErrMsg) <> 0 Then
                            Exit Try
                        End If

                        ' The menu item's Enabled flag decides, so the shortcut never runs a row
                        ' action the menu currently blocks.
                        If mnuRowIns.Enabled = True Then
                            ' Calls the click handler directly with no EventArgs, running the same
                            ' code as choosing the menu item.
                            mnuRowIns_Click(mnuRowIns, Nothing)
                            Exit Try
                        End If
                    End If

                    '------------------------------------------------------------------
                    '   CTRL+U
                    '------------------------------------------------------------------
                Case Keys.U

                    ' Ctrl+U with no Alt or Shift maps to the row-up menu action.
                    If e.Control = True And _
                            e.Alt = False And _
                            e.Shift = False Then
                        ' Consumed regardless of whether the action later runs.
                        e.Handled = True

                        ' Menu state is refreshed for the current row before checking
                        ' mnuRowUp.Enabled.
                        If ChangeMenuEnabled(m_curRow, strErrMsg) <> 0 Then
                            Exit Try
                        End If

                        If mnuRowUp.Enabled = True Then
                            ' Runs the menu's click handler directly; Exit Try then skips to
                            ' Finally.
                            mnuRowUp_Click(mnuRowUp, Nothing)
                            Exit Try
                        End If
                    End If

                    '------------------------------------------------------------------
                    '   CTRL+D
                    '------------------------------------------------------------------
                Case Keys.D

                    ' Ctrl+D with no Alt or Shift maps to the row-down menu action.
                    If e.Control = True And _
                            e.Alt = False And _
                            e.Shift = False Then
                        e.Handled = True

                        ' Menu state is refreshed for the current row before checking
                        ' mnuRowDown.Enabled.
                        If ChangeMenuEnabled(m_curRow, strErrMsg) <> 0 Then
                            Exit Try
                        End If

                        If mnuRowDown.Enabled = True Then
                            mnuRowDown_Click(mnuRowUp, Nothing)
                            Exit Try
                        End If
                    End If
            End Select

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this class and
            ' method after the exception text.
            Dim objStack As New StackTrace()
            Dim objStackFrame As StackFrame = objStack.GetFrame(0)

            strErrMsg = ex.Message & ControlChars.CrLf & _
                            ControlChars.CrLf & _
                            objStackFrame.GetMethod().ReflectedType.ToString & ControlChars.CrLf & _
                            objStackFrame.GetMethod.Name

        Finally
            ' Exit Try paths also reach here, and the box appears only when strErrMsg has text.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        ' Also returned after an exception, carrying whatever value e.Handled had at that point.
        Return e.Handled

    End Function

#End Region

#Region "設定　初期化"

    ''' <summary>
    ''' Sets lblSetumei to a hint for the control named PI_CtrlName. Any name not listed is treated
    ''' as a grid cell at PI_Row/PI_Col, and the -1 defaults are passed to GetSpdFldIdx unchanged.
    ''' </summary>
    Private Sub ShowSetumei(ByVal PI_CtrlName As String, Optional ByVal PI_Row As Integer = -1, Optional ByVal PI_Col As Integer = -1)

        ' intFldIdx stays 0 when a named control matched, and the column-visibility Select at the
        ' end still runs on that value.
        Dim intFldIdx As Integer

        ' Cleared first so an unmatched control or field leaves the label blank instead of showing
        ' the previous hint.
        lblSetumei.Text = ""

        ' Matches against each control's Name property, so the hints follow the controls rather
        ' than fixed strings.
        Select Case PI_CtrlName
            '受注No
            Case txtJyuNo.Name
                lblSetumei.Text = "【受注No】新規時は自動採番されます。修正・削除時は対象の受注Noを入力します"

                '見積No
            Case txtMitNo.Name
                lblSetumei.Text = "【見積No】新規時のみ入力可能です。見積伝票からのリレー入力の場合に入力します。伝票登録後の変更はできません"
                '得意先
            Case txtTokskCd.Name
                lblSetumei.Text = "【得意先】新規時のみ必須項目です。伝票登録後の変更はできません。F3=得意先登録"
                '得意先名１～２
            Case txtTokskNm1.Name, txtTokskNm2.Name
                lblSetumei.Text = "【得意先名１～２】得意先コード入力時にマスタの内容で自動設定されます。伝票削除時以外" & _
                   "は訂正入力も可能です"
                '現場コード
            Case txtGenbaCd.Name
                lblSetumei.Text = "【現場コード】登録済みの現場コードを入力します。現場コード入力無し、現場名を入力" & _
                "ありの場合、伝票登録時に現場マスタに自動登録もできます。F3=現場登録"
                '現場名１～２
            Case txtGenbaNm1.Name, txtGenbaNm2.Name
                lblSetumei.Text = "【現場名１～２】現場コード入力時にマスタの内容で自動設定されます。伝票削除時以外は" & _
                   "訂正入力も可能です"

                '締切形式
            Case cboSimeType.Name
                lblSetumei.Text = "【締切形式】得意先の設定が初期表示されます。締切形式＝都度で税処理区分＝請求時外" & _
                    "税、締切形式＝月締で税処理区分＝伝票毎外税　の登録はできません"
                '税処理区分
            Case cboTaxProcFl.Name
                lblSetumei.Text = "【税処理区分】得意先の設定が（または見積伝票の値）初期表示されます。締切形式＝都度で税処理区分＝請求時外" & _
                    "税、締切形式＝月締で税処理区分＝伝票毎外税　の登録はできません"

                '受注日
            Case txtDenYmd.Name
                lblSetumei.Text = "【受注日】必須項目です"
                '開始日
            Case txtStartYmd.Name
                ' The start-date hint depends on FK01.gunySYUKKA_URI_YMD. When it equals HaitYmd,
                ' the sales-date sentence is left out here and appears in the delivery-date hint
                ' instead.
                If FK01.gunySYUKKA_URI_YMD = FKDef.genmSyukkaUriYmd.HaitYmd Then
                    lblSetumei.Text = "【開始日】必須項目です。貸出開始日になります"
                Else
                    lblSetumei.Text = "【開始日】必須項目です。貸出開始日になります。販売品を出荷した場合は売上日に設定されます"
                End If
                '配達日
            Case txtHaitYmd.Name
                ' Mirrors the start-date case: with HaitYmd the sales-date sentence is attached to
                ' this hint.
                If FK01.gunySYUKKA_URI_YMD = FKDef.genmSyukkaUriYmd.HaitYmd Then
                    lblSetumei.Text = "【配達日】在庫を減らす日付になります。販売品を出荷した場合はの売上日に設定されま" & _
                        "す。開始日以前の日付のみ入力可能です"
                Else
                    lblSetumei.Text = "【配達日】在庫を減らす日付になります。開始日以前の日付のみ入力可能です"
                End If
                '配達時刻
            Case txtHaitTime.Name
                lblSetumei.Text = "【配達時刻】任意項目です"
                '担当者
            Case txtTanCd.Name
                lblSetumei.Text = "【担当者】新規時は運用設定により得意先の担当者か、ログオン担当者の何れかが初期設定されます。必須項目で" & _
                    "す"

                '初回 請求締日 売上日に従う
            Case radSimeYmdFirst_UriKijun.Name
                lblSetumei.Text = "【初回 請求締日 売上日に従う】初回売上伝票の請求締日は売上伝票の売上日から自動算出します。（配達日or開始日）"
                '初回 請求締日 締日を指定する
            Case radSimeYmdFirst_SimeSitei.Name
                lblSetumei.Text = "【初回 請求締日 締日を指定する】初回売上伝票の請求締日に任意の日付を指定します。請求を翌月にする場合などで使用します。"
                '初回 請求締日 請求締日
            Case txtSimeYmd.Name
                lblSetumei.Text = "【初回 請求締日 請求締日】販売・一括・継続売上伝票の請求締日は指定した請求締日でセットします。"

                '運送担当者
            Case txtUnsoTanCd.Name
                lblSetumei.Text = "【運送担当者】出荷予定表を出力するときに使用します。"
                '先方担当者コード
            Case txtGotantouCd.Name
                lblSetumei.Text = "【先方担当者コード】先方担当者マスタから選択できます"
                '先方担当者
            Case txtGotantou.Name
                lblSetumei.Text = "【先方担当者】先方(得意先)の担当者の名前を入力します。得意先マスタの担当者が初期表示されま" & _
                "す。（現場指定時は現場の担当者）"
                '現場〒、住所、TEL
            Case txtPostNo.Name, txtAdr1.Name, txtAdr2.Name, txtTelNo.Name
                lblSetumei.Text = "【現場〒、住所、TEL】マスタの内容で自動設定されます。訂正入力も可能です"
                '先方注文No
            Case txtTokskTno.Name
                lblSetumei.Text = "【先方注文No】先方(得意先)側で管理している注文番号を入力します"
                '件名
            Case txtKenmei.Name
                lblSetumei.Text = "【件名】入力しておくことで伝票検索時の条件にして絞り込むことができます"
                '摘要コード
            Case txtTekiCd.Name
                lblSetumei.Text = "【摘要コード】事前に摘要マスタで登録しておいたコードを入力することで摘要文の入力の" & _
                    "手間を省きます"
                '摘要名
            Case txtTekiNm.Name
                lblSetumei.Text = "【摘要名】摘要コード入力時にマスタの内容で自動設定されます"
                'メモ
            Case btnMemo.Name
                lblSetumei.Text = "【メモ】メモ入力用の小画面が表示されます"
                '"ファイル"
                'ファイルパス
            Case lblFilePath.Name
                lblSetumei.Text = "【ファイルパス】この伝票と関連するファイル（得意先からの注文書など）のパスです。参照ボタンから指定できます"

                'ファイル　参照
            Case btnFileSansyo.Name
                lblSetumei.Text = "【ファイル　参照】ファイル選択画面を表示します"
                'ファイル　クリア
            Case btnFileClear.Name
                lblSetumei.Text = "【ファイル　クリア】指定されているファイルパスを指定無しにします"

                '電帳(pdf/png/bmp/jpg/jpeg/csv/txt)アップロード
            Case chkDenchoUpload.Name
                lblSetumei.Text = "【電帳(pdf/png/bmp/jpg/jpeg/csv/txt)アップロード】チェックONで更新すると指定されているファイルをAzureストレージにアップロードします"

                '外税計
            Case txtZeiSum.Name
                lblSetumei.Text = "【外税計】外税額合計を表示します。請求時一括税の場合は表示されません"

                '出荷取消
            Case btnSyukkaTorikesi.Name
                lblSetumei.Text = "【出荷取消】当該受注伝票に関わる出荷取消処理を行います"

                '明細拡大
            Case btnMeisaiKakudai.Name
                lblSetumei.Text = "【明細拡大】基本情報を小さくして明細情報を広げます"
                '出荷案内書・納品書同時発行
            Case chkSokudenSyukka.Name
                lblSetumei.Text = "【出荷案内書・納品書同時発行】チェックONで、自動作成した出荷データの出荷案内書・納品書を即時発行します"
                '納品請求書同時発行
            Case chkSokudenNhnSeq.Name
                lblSetumei.Text = "【納品請求書同時発行】チェックONで、自動作成した販売品の売上伝票の納品請求書を即時発行します"

                '更新/出荷
            Case btnF5.Name
                lblSetumei.Text = "【更新/出荷】伝票の登録（出荷）、伝票の削除 を行います。最終的にこのボタンを押さな" & _
                "い限り、システムには反映されません"
                '取消
            Case btnF6.Name
                lblSetumei.Text = "【取消】入力/変更内容を破棄して伝票指定に戻ります"
                '新規
            Case btnF7.Name
                lblSetumei.Text = "【新規】新たな伝票を入力するためのモードに移行します"
                '修正
            Case btnF8.Name
                lblSetumei.Text = "【修正】既存の伝票を修正するためのモードに移行します"
                '削除
            Case btnF9.Name
                lblSetumei.Text = "【削除】既存の伝票を削除するためのモードに移行します"
                '伝票複写
            Case btnF10.Name
                lblSetumei.Text = "【伝票複写】この伝票をコピーして新規伝票の入力作業を行います"
                '一時保存
            Case btnF11.Name
                lblSetumei.Text = "【一時保存】伝票を登録します。出荷処理は行われません。出荷済みの伝票は一時保存でき" & _
                "ません"
                '終了
            Case btnF12.Name
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"

            Case Else
                ' Resolves the grid cell to a field index in intFldIdx from m_SpdInfo. The
                ' trailing 0 argument is passed as is.
                GetSpdFldIdx(m_SpdInfo, PI_Row, PI_Col, intFldIdx, 0)

                ' Fields without a Case leave the label empty.
                Select Case intFldIdx
                    '行削除
                    Case fldId.DelChk : lblSetumei.Text = "【行削除】この行を削除する場合はチェックをつけて下さい"
                    '"伝区"
                    Case fldId.DENKU_RM : lblSetumei.Text = "【伝区】リストから選択して下さい"
                    '出荷区分
                    Case fldId.SYUKKA_RM : lblSetumei.Text = "【出荷区分】受注数に対する売上数の割合を、未納/一部/完納 として表示されます"
                    '商品コード
                    Case fldId.HIN_CD : lblSetumei.Text = "【商品コード】摘要以外の伝区で必須入力です。入力することで他の項目を入力できるようになります"
                    '品名
                    Case fldId.HIN_NM1 : lblSetumei.Text = "【品名】商品コード入力時にマスタの品名が自動設定されます"
                    '規格
                    Case fldId.KIKAKU : lblSetumei.Text = "【" & FK01.gstrKIKAKU_TITLE & "】単品管理する商品のみ入力できます。単品管理する商品の場合、出荷時は指定必須です"

                    '倉庫
                    Case fldId.SOUKO_RM : If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then lblSetumei.Text = "【倉庫】商品コード入力時に担当者の所属する事業所の倉庫が自動設定されます。F3=貸出機材確認表(単品管理する商品)/商品予定表(単品管理しない商品)、F4(space)=倉庫参照画面"

                    '受注数量
                    Case fldId.SUR : lblSetumei.Text = "【受注数量】入力すると原価および金額が自動的に再計算されます"
                    '単位
                    Case fldId.TANI_NM : lblSetumei.Text = "【単位】商品コード入力時にマスタの単位が自動設定されます"
                    '商品種別
                    Case fldId.HIN_SYU_RM : lblSetumei.Text = "【商品種別】商品コード入力時にマスタの商品種別が自動設定されます"
                    '返却予定日
                    Case fldId.HENK_YMD : lblSetumei.Text = "【返却予定日】貸出期間の返却予定日です。変更すると、当該行以下の行の返却予定日も一括で変更することができます。"
                    '配達区分
                    Case fldId.HAIT_KBN_NM : lblSetumei.Text = "【配達区分】リストから選択して下さい"
                    '月数
                    Case fldId.TUKISU : lblSetumei.Text = "【月数】貸出期間の月数が自動表示されます"
                    '日数
                    Case fldId.NISSU : lblSetumei.Text = "【日数】貸出期間の日数が自動表示されます"
                    '遊休区分
                    Case fldId.IDLE_VALID_FL_NM : lblSetumei.Text = "【遊休区分】リストから有効/無効を選択して下さい"
                    '保証日数
                    Case fldId.HOSYO_NISSU
                        ' The hint text depends on FK01.gunyHOSYO_TOUROKUSAKI. A value of 0 cites
                        ' the customer master as the default and mentions the bulk change to later
                        ' rows; any other value cites the product master.
                        If FK01.gunyHOSYO_TOUROKUSAKI = 0 Then
                            lblSetumei.Text = "【保証日数】保証日数を設定します。月極日割は0～27または30（30の場合は30日ではなく１ヶ" &
                        "月分を請求。遊休は無効となります）、日極は0～99の範囲を指定できます。新規入力時の初期値は得意先マスタの保証日数が表示されます。" & vbCrLf &
                        "            変更すると、当該行以下の行の保証日数も一括で変更することができます。"

                        Else
                            lblSetumei.Text = "【保証日数】保証日数を設定します。月極日割は0～27または30（30の場合は30日ではなく１ヶ" &
                        "月分を請求。遊休は無効となります）、日極は0～99の範囲を指定できます。新規入力時の初期値は商品マスタの保証日数が表示されます。"
                        End If
                    '受注原単価
                    Case fldId.GENTANKA : lblSetumei.Text = "【受注原単価】商品コード入力時にマスタの原価計算法に応じて自動設定されます"
                    '受注原価
                    Case fldId.GENKA : lblSetumei.Text = "【受注原価】自動的に計算されますので基本的には入力不要です"
                    '受注単価
                    Case fldId.TANKA : lblSetumei.Text = "【受注単価】商品コード入力時に運用設定や得意先の単価種類などに応じて自動設定されます。F3=売上単価" & _
                            "履歴画面、F4(space)=売上単価計算画面"
                    '受注金額
                    Case fldId.KIN : lblSetumei.Text = "【受注金額】自動的に計算されますので基本的には入力不要です"

                    '基本料原単価～基本料金額
                    Case fldId.KIHON_GENTANKA, _
                         fldId.KIHON_GENKA, _
                         fldId.KIHON_TANKA, _
                         fldId.KIHON_KIN : lblSetumei.Text = "【基本料原単価～基本料金額】基本料に関する各種金額を入力します"

                    '仕入先
                    Case fldId.SIRSK_RM : lblSetumei.Text = "【仕入先】この明細の商品の仕入先ｺｰﾄﾞを入力します（カーソルが離れると仕入先略名が表" & _
                            "示されます）。仕入先を入力することで明細表で仕入先別原価を集計できます。仕入機材確認表の出力対象になります"

                    '備考
                    Case fldId.BIKOU : lblSetumei.Text = "【備考】この明細に関するコメント等を入力します"

                    'チェックマーク
                    Case fldId.CHECK_MK : lblSetumei.Text = "【チェックマーク】付箋代わりとして利用します"
                    '課税区分
                    Case fldId.KAZEI_RM : lblSetumei.Text = "【課税区分】商品コード入力時にマスタの売上用課税区分が自動設定されます"
                End Select

        End Select

        'コントロール項目制御
        Select Case intFldIdx
            ' A second pass may blank the hint for columns whose g_Settei.Hyoji_ItemValue flag is
            ' False. The empty Cases here and for the price columns keep their hints as set.
            Case fldId.HAIT_KBN_NM, fldId.TUKISU, fldId.NISSU
            ' Hyoji_ItemValue(10) False clears the hint; True keeps it.
            Case fldId.HENK_YMD : lblSetumei.Text = If(Not g_Settei.Hyoji_ItemValue(10), "", lblSetumei.Text)
            Case fldId.IDLE_VALID_FL_NM : lblSetumei.Text = If(Not g_Settei.Hyoji_ItemValue(13), "", lblSetumei.Text)
            Case fldId.HOSYO_NISSU : lblSetumei.Text = If(Not g_Settei.Hyoji_ItemValue(14), "", lblSetumei.Text)
            ' One flag, index 15, governs all four cost columns together.
            Case fldId.GENTANKA, fldId.GENKA, fldId.KIHON_GENTANKA, fldId.KIHON_GENKA : lblSetumei.Text = If(Not g_Settei.Hyoji_ItemValue(15), "", lblSetumei.Text)
            Case fldId.TANKA, fldId.KIN, fldId.KIHON_TANKA, fldId.KIHON_KIN
            ' Same rule for the supplier column with index 19.
            Case fldId.SIRSK_RM : lblSetumei.Text = If(Not g_Settei.Hyoji_ItemValue(19), "", lblSetumei.Text)
        End Select

    End Sub

    ''' <summary>
    ''' 初期化　新規
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SubModeAdd_1()

        ' Prepares the header for a new entry. It fetches numbering data into m_Saiban, blanks the
        ' header inputs, resets shared customer, site and closing-date state and switches to Add_1
        ' mode. The Finally block then shows the form and places focus.
        Dim strErrMsg As String = ""
        Dim strNewDenNo As String = ""
        Dim objCtrlFoc As Control = Nothing

        Try

            '新規採番する番号の取得
            If FK01.FK01_GetSaiban_JyuHtu(False, "4", True, True, m_KjnDate.DefaultDenYmd, m_Saiban.SAIBANHOU, m_Saiban.DATA_NO, m_Saiban.DEN_NO, strErrMsg, m_Saiban.MIN_NO, m_Saiban.MAX_NO) <> 0 Then
                ' A nonzero result from the numbering call skips all resets and the mode change.
                ' Its message in strErrMsg is shown, and Finally still shows the form and sets
                ' focus through the fallback path.
                Exit Try
            End If

            ' With numbering method Nyuryoku, the number field starts empty and gets focus for
            ' manual entry. Otherwise the fetched DEN_NO is displayed and focus goes to txtMitNo.
            If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                strNewDenNo = ""
                objCtrlFoc = txtJyuNo
            Else
                strNewDenNo = m_Saiban.DEN_NO
                objCtrlFoc = txtMitNo
            End If

            ' m_Target is reset before the fields so no previously loaded slip remains selected.
            m_Target.Initialize()

            'Enterボタン制御
            txtJyuNo.Text = strNewDenNo
            ' Modified is reset after each programmatic assignment so these values are not treated
            ' as user edits.
            txtJyuNo.Modified = False
            txtMitNo.Text = ""

            txtMitNo.Modified = False
            txtTokskCd.Text = ""
            txtTokskCd.Modified = False
            txtTokskNm1.Text = ""
            txtTokskNm2.Text = ""

            '得意先選択情報の初期化
            g_Seqsk.Initialize(False)
            ' Both g_Seqsk and g_Toksk are reset with False together with the customer fields
            ' cleared above.
            g_Toksk.Initialize(False)

            ' Clears the closing-date check arguments so no earlier customer's values carry over.
            g_SimeYmdChkArgs.Initialize()

            '現場マスタの初期化
            g_GenbaRec.Initialize()

            '得意先に入っている税処理区分を設定するように合わせます。ただし、見積画面経由時は見積から
            SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)

            ' Sets cboSimeType's selection through FK04_GetComboSelectIndex using the literal
            ' arguments shown.
            FK04_GetComboSelectIndex(cboSimeType, 0, True, 0, 0)

            ' The mode switch comes after every field and shared-state reset, so Add_1 starts from
            ' the blanked values.
            SubChangeMode(MyMode.Add_1)

        Catch ex As Exception
            Dim objStack As New StackTrace()
            Dim objStackFrame As StackFrame = objStack.GetFrame(0)

            strErrMsg = ex.Message & ControlChars.CrLf & _
                            ControlChars.CrLf & _
                            objStackFrame.GetMethod().ReflectedType.ToString & ControlChars.CrLf & _
                            objStackFrame.GetMethod.Name

        Finally
            'フォーカスを設定
            Try
                ' Runs even after an early exit or an exception, so the form is always shown. The
                ' inner Try discards focus errors so they cannot hide the main message.
                MyBase.Show()
                ' Falls back to SetFocusToNextControl starting from pnlKey when no target was
                ' chosen (the early-exit path) or the chosen control is disabled.
                If Not objCtrlFoc Is Nothing AndAlso objCtrlFoc.Enabled = True Then
                    objCtrlFoc.Focus()
                Else
                    SetFocusToNextControl(Me, pnlKey, True, True, True)
                End If
                objCtrlFoc = Nothing
            Catch ex As Exception
            End Try

            ' Reached after the focus attempt, so the message box appears over the shown form.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

#End Region

End Class
